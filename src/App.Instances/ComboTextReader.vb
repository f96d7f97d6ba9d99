Namespace Global.App.Instances
    Friend NotInheritable Class ComboTextReader
        ''' <summary>The selected item's value, or the default when none is selected.</summary>
        Public Shared Function fmh(ByVal cbX As ComboBox, ByVal strDefault As String) As String
            Return SynoNor.Utils.funcGetComboboxSelectedValue(cbX, strDefault)
        End Function

        Public Shared Function ReadValue(ByVal cbX As ComboBox, ByVal strDefault As String) As String
            Return fmh(cbX, strDefault)
        End Function
    End Class
End Namespace
