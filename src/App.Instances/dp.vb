Namespace Global.App.Instances
    Friend NotInheritable Class dp
        Public Shared Function fdr(ByVal frm As SynoNor.frmMain) As ToolStripMenuItem
            Return frm.mi_DualEncodeMode
        End Function
    End Class
End Namespace
