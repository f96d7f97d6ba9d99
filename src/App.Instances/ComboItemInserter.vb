Namespace Global.App.Instances
    Friend NotInheritable Class ComboItemInserter
        Public Shared Sub Insert(ByVal cbX As ComboBox, ByVal intIndex As Integer, ByVal objItem As Object)
            Dim objSelected As Object = cbX.SelectedItem
            cbX.Items.Insert(intIndex, objItem)
            ' The selected item stays selected, as the Windows list keeps it (Mono keeps the index).
            If objSelected IsNot Nothing Then cbX.SelectedItem = objSelected
        End Sub
    End Class
End Namespace
