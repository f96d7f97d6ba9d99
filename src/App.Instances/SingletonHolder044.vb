Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder044
        Public Shared Function gmf(ByVal strFolder As String) As Boolean
            Return IO.Directory.Exists(strFolder)
        End Function
        Public Shared Function Exists(ByVal strFolder As String) As Boolean
            Return gmf(strFolder)
        End Function
    End Class
End Namespace
