Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder423
        Public Shared Function jxn(ByVal frm As SynoNor.frmMain) As Microsoft.Web.WebView2.WinForms.WebView2
            Return frm.WebView21
        End Function
    End Class
End Namespace
