Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2732
        Public Shared Function GetItemValue(ByVal cbX As ComboBox) As Object
            Return If(cbX.SelectedItem Is Nothing, "", cbX.SelectedItem.Description)
        End Function
    End Class
End Namespace
