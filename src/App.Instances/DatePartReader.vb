Namespace Global.App.Instances
    Friend NotInheritable Class DatePartReader
        Public Shared Function ReadPart(ByVal dtX As Date) As Integer
            Return dtX.Year
        End Function
    End Class
End Namespace
