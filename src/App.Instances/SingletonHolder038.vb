Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder038
        Public Shared Sub DeleteFile(ByVal strFnP As String)
            System.IO.File.Delete(strFnP)
        End Sub
    End Class
End Namespace
