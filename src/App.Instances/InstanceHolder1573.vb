Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1573
        Public Shared Function lru(ByVal frm As SynoNor.frmMain) As ToolStripMenuItem
            Return frm.mi_EnableDiskSpaceChecking
        End Function
    End Class
End Namespace
