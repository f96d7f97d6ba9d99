Namespace Global.App.Instances
    Friend NotInheritable Class OptionSource
        Public Shared Function GetOptions() As System.Text.Encoding
            Return System.Text.Encoding.UTF8
        End Function
    End Class
End Namespace
