Namespace Global.App.Instances
    Friend NotInheritable Class ckg
        Public Shared Function ltc(ByVal dblX As Double) As String
            Return CStr(dblX)
        End Function
    End Class
End Namespace
