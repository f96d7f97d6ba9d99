Namespace Global.App.Instances
    Friend NotInheritable Class Singleton411
        Public Shared Function ToInteger(ByVal strX As String) As Integer
            Return CInt(strX)
        End Function
    End Class
End Namespace
