Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder368
        Public Shared Function jkt(ByVal strText As String) As String
            Return Web.HttpUtility.UrlEncode(strText)
        End Function
    End Class
End Namespace
