Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder401
        Public Shared Function ReadPart(ByVal dtX As Date) As Integer
            Return dtX.Month
        End Function
    End Class
End Namespace
