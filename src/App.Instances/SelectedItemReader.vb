Namespace Global.App.Instances
    Friend NotInheritable Class SelectedItemReader
        ''' <summary>The selected item's description, or "" when none is selected.</summary>
        Public Shared Function GetDescription(ByVal cbX As ComboBox) As Object
            Return If(cbX.SelectedItem Is Nothing, "", cbX.SelectedItem.Description)
        End Function

        ''' <summary>The selected item's id, or "" when none is selected.</summary>
        Public Shared Function GetId(ByVal cbX As ComboBox) As Object
            Return If(cbX.SelectedItem Is Nothing, "", cbX.SelectedItem.Id)
        End Function
    End Class
End Namespace
