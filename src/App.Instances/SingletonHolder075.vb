Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder075
        Public Shared Function gtp(ByVal lstX As List(Of String)) As Integer
            Return lstX.Count
        End Function
    End Class
End Namespace
