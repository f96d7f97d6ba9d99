Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1252
        Public Shared Sub jpb(ByVal cbX As ComboBox, ByVal objItem As Object)
            cbX.SelectedItem = objItem
        End Sub

        Public Shared Sub SelectItem(ByVal cbX As ComboBox, ByVal objItem As Object)
            jpb(cbX, objItem)
        End Sub
    End Class
End Namespace
