Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder334
        Public Shared Function jcv(ByVal strX As String) As Integer
            Return CInt(strX)
        End Function
    End Class
End Namespace
