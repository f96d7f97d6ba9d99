Namespace Global.App.Instances
    Friend NotInheritable Class ClockSource
        Public Shared Function GetTime() As Date
            Return Date.Now
        End Function
    End Class
End Namespace
