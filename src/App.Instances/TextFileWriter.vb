Namespace Global.App.Instances
    Friend NotInheritable Class TextFileWriter
        Public Shared Sub Write(ByVal objFileSystem As Microsoft.VisualBasic.MyServices.FileSystemProxy, ByVal strFnP As String, ByVal strText As String, ByVal blnAppend As Boolean, ByVal objEncoding As System.Text.Encoding)
            objFileSystem.CreateDirectory(System.IO.Path.GetDirectoryName(strFnP))
            objFileSystem.WriteAllText(strFnP, strText, blnAppend, objEncoding)
        End Sub
    End Class
End Namespace
