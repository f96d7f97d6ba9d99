Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder412
        Public Shared Function GetSelectedValue(ByVal cbX As ComboBox) As Object
            Return If(cbX.SelectedItem Is Nothing, "", cbX.SelectedItem.Id)
        End Function
    End Class
End Namespace
