Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder267
        Public Shared Function imw(ByVal frm As SynoNor.frmMain) As Control
            Return frm.pnl_PTZ1
        End Function
    End Class
End Namespace
