Namespace Global.App.Instances
    Friend NotInheritable Class CalendarDateReader
        Public Shared Function GetDate(ByVal calX As MonthCalendar) As Date
            Return calX.TodayDate
        End Function
    End Class
End Namespace
