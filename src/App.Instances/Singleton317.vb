Namespace Global.App.Instances
    Friend NotInheritable Class Singleton317
        Public Shared Function Describe(ByVal exX As Exception) As String
            Return exX.Message
        End Function
    End Class
End Namespace
