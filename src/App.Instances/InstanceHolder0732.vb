Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0732
        Public Shared Sub jjb(ByVal cbX As ComboBox, ByVal intIndex As Integer, ByVal objItem As Object)
            Dim objSelected As Object = cbX.SelectedItem
            cbX.Items.Insert(intIndex, objItem)
            ' The selected item stays selected, as the Windows list keeps it (Mono keeps the index).
            If objSelected IsNot Nothing Then cbX.SelectedItem = objSelected
        End Sub
    End Class
End Namespace
