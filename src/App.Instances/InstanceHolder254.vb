Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder254
        ''' <summary>True once the sign-in browser has loaded a page from the server.</summary>
        Public Shared Function idq(ByVal wvX As Microsoft.Web.WebView2.WinForms.WebView2) As Boolean
            Return wvX.Source IsNot Nothing
        End Function
    End Class
End Namespace
