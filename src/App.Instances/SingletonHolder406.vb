Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder406
        Public Shared Function jtn(ByVal strText As String, ByVal strSeparator As String) As String()
            Return Split(strText, strSeparator)
        End Function
    End Class
End Namespace
