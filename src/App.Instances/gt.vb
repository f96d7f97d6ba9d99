Namespace Global.App.Instances
    Friend NotInheritable Class gt
        Public Shared Function fjr(ByVal frm As SynoNor.frmMain) As ToolStripMenuItem
            Return frm.mi_PictureInPicture
        End Function
    End Class
End Namespace
