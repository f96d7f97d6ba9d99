Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder246
        Public Shared Function ihy(ByVal strText As String) As String
            Return Trim(strText)
        End Function
    End Class
End Namespace
