Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder277
        Public Shared Function iph() As List(Of String)
            Return New List(Of String)
        End Function
    End Class
End Namespace
