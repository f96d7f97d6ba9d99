Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder101
        Public Shared Sub gzr(ByVal cbX As ComboBox, ByVal intIndex As Integer)
            cbX.SelectedIndex = intIndex
        End Sub

        Public Shared Sub SetSelectedIndex(ByVal cbX As ComboBox, ByVal intIndex As Integer)
            gzr(cbX, intIndex)
        End Sub
    End Class
End Namespace
