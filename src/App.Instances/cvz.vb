Namespace Global.App.Instances
    Friend NotInheritable Class cvz
        Public Shared Function mqu(ByVal frm As SynoNor.frmMain) As Control
            Return frm.pnl_PTZ2
        End Function
    End Class
End Namespace
