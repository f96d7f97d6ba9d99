Namespace Global.App.Instances
    Friend NotInheritable Class DurationFormatter
        Public Shared Function Format(ByVal lngSecs As Long, ByVal blnShortNames As Boolean, ByVal blnShowMinutes As Boolean, ByVal blnShowSeconds As Boolean) As String
            Return funcSecsToLongTimeString_New(lngSecs, blnShortNames, blnShowMinutes, blnShowSeconds)
        End Function
    End Class
End Namespace
