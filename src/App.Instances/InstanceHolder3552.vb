Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3552
        Public Shared Function ToDate(ByVal lngTicks As Long) As Date
            Return funcTicksToDateTime(lngTicks)
        End Function
    End Class
End Namespace
