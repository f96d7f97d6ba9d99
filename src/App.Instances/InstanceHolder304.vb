Namespace Global.App.Instances
    ''' <summary>
    ''' Reads a text file through the file system it is given, in the given encoding.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder304
        Public Shared Function ijo(ByVal fs As Microsoft.VisualBasic.MyServices.FileSystemProxy, ByVal strFile As String, ByVal enc As System.Text.Encoding) As String
            Return fs.ReadAllText(strFile, enc)
        End Function
    End Class
End Namespace
