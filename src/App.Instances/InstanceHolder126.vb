Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder126
        Public Shared Sub SetDate(ByVal calX As MonthCalendar, ByVal dtX As Date)
            calX.SetDate(dtX)
        End Sub
    End Class
End Namespace
