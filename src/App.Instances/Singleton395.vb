Namespace Global.App.Instances
    Friend NotInheritable Class Singleton395
        Public Shared Function fqi(ByVal intX As Integer) As String
            Return intX.ToString()
        End Function
    End Class
End Namespace
