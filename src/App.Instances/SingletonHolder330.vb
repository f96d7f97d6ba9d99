Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder330
        Public Shared Function jbx(ByVal strFolder As String) As String()
            Return IO.Directory.GetFiles(strFolder)
        End Function
    End Class
End Namespace
