Namespace Global.App.Instances
    Friend NotInheritable Class CaptureIdConverter
        Public Shared Function ToCaptureId(ByVal lngTicks As Long) As Decimal
            Return CDec(lngTicks)
        End Function
    End Class
End Namespace
