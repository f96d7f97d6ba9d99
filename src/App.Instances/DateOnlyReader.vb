Namespace Global.App.Instances
    Friend NotInheritable Class DateOnlyReader
        Public Shared Function GetDate(ByVal dtX As Date) As Date
            Return dtX.Date
        End Function
    End Class
End Namespace
