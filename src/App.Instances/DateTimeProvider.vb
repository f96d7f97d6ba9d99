Namespace Global.App.Instances
    Friend NotInheritable Class DateTimeProvider
        Public Shared Function ngw() As DateTime
            Return DateTime.Now
        End Function

        Public Shared Function GetNow() As DateTime
            Return ngw()
        End Function
    End Class
End Namespace
