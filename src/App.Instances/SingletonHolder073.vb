Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder073
        Public Shared Function gtd(ByVal strFnP As String) As Boolean
            Return IO.File.Exists(strFnP)
        End Function
    End Class
End Namespace
