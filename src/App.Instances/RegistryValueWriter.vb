Namespace Global.App.Instances
    Friend NotInheritable Class RegistryValueWriter
        Public Shared Function gtn(ByVal colItems As ComboBox.ObjectCollection, ByVal objItem As Object) As Integer
            Return colItems.Add(objItem)
        End Function
    End Class
End Namespace
