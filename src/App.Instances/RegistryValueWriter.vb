Namespace Global.App.Instances
    Friend NotInheritable Class RegistryValueWriter
        Public Shared Function gtn(ByVal cbX As ComboBox, ByVal objItem As Object) As Integer
            Return cbX.Items.Add(objItem)
        End Function
    End Class
End Namespace
