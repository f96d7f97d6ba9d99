Namespace Global.App.Instances
    Friend NotInheritable Class ComboDisplayReader
        Public Shared Function GetDisplay(ByVal cbX As ComboBox) As Object
            Return funcGetComboboxSelectedText(cbX)
        End Function
    End Class
End Namespace
