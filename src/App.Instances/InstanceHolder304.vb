Namespace Global.App.Instances
    ''' <summary>
    ''' Reads a data file, its path resolved against a folder, in the given encoding.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder304
        Public Shared Function ijo(ByVal strFolder As String, ByVal strFile As String, ByVal enc As System.Text.Encoding) As String
            Return IO.File.ReadAllText(IO.Path.Combine(strFolder, strFile), enc)
        End Function
    End Class
End Namespace
