Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder418
        Public Shared Function GetFiles(ByVal strFolder As String, ByVal strPattern As String) As String()
            Return System.IO.Directory.GetFiles(strFolder, strPattern)
        End Function
    End Class
End Namespace
