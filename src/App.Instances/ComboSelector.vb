Namespace Global.App.Instances
    Friend NotInheritable Class ComboSelector
        Public Shared Sub SelectItem(ByVal cbX As ComboBox, ByVal strValue As String)
            subSelectComboboxItemByValue(cbX, strValue)
        End Sub
    End Class
End Namespace
