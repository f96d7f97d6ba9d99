Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder297
        Public Shared Function ReadMinute(ByVal dtX As Date) As Integer
            Return dtX.Minute
        End Function
    End Class
End Namespace
