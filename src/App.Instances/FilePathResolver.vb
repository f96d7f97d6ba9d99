Namespace Global.App.Instances
    Friend NotInheritable Class FilePathResolver
        Public Shared Function kzz(ByVal cbX As ComboBox) As ComboBox
            Return cbX
        End Function
    End Class
End Namespace
