Namespace Global.App.Instances
    Friend NotInheritable Class ComboRefresher
        Public Shared Sub Refresh(ByVal cbX As ComboBox)
            If cbX.SelectedIndex >= 0 Then
                cbX.Items(cbX.SelectedIndex) = cbX.SelectedItem
            End If
        End Sub
    End Class
End Namespace
