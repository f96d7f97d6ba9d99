Namespace Global.App.Instances
    ''' <summary>
    ''' The encoding the data files are written in.
    ''' </summary>
    Friend NotInheritable Class ProcessArgsProvider
        Public Shared Function lar() As System.Text.Encoding
            Return System.Text.Encoding.UTF8
        End Function
    End Class
End Namespace
