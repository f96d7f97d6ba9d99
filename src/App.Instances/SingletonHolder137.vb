Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder137
        Public Shared Function hig(ByVal frm As SynoNor.frmMain) As Control
            Return frm.panPreviewVideoPaused0
        End Function
    End Class
End Namespace
