Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder262
        Public Shared Function Format(ByVal intX As Integer) As String
            Return CStr(intX)
        End Function
    End Class
End Namespace
