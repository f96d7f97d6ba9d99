Namespace Global.App.Instances
    Friend NotInheritable Class DateShifter
        Public Shared Function Shift(ByVal dtX As Date, ByVal dblHours As Double) As Date
            Return dtX.AddHours(dblHours)
        End Function
    End Class
End Namespace
