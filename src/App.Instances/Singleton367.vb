Namespace Global.App.Instances
    Friend NotInheritable Class Singleton367
        Public Shared Function fjv(ByVal frm As SynoNor.frmMain) As Control
            Return frm.WebView21
        End Function
    End Class
End Namespace
