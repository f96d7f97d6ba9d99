Namespace Global.App.Instances
    Friend NotInheritable Class Singleton377
        Public Shared Function ReadHour(ByVal dtX As Date) As Integer
            Return dtX.Hour
        End Function
    End Class
End Namespace
