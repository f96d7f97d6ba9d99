Namespace Global.App.Instances
    Friend NotInheritable Class LongToString
        Public Shared Function ksl(ByVal lngX As Long) As String
            Return CStr(lngX)
        End Function
    End Class
End Namespace
