Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder219
        Public Shared Function ReadPart(ByVal dtX As Date) As Integer
            Return dtX.Day
        End Function
    End Class
End Namespace
