Public Class CustomComboBox
    Inherits ComboBox

    ''' <summary>
    ''' A part of the selected ComboboxItem by its number: "1" the tag, "2" the second tag, any other the value;
    ''' Nothing when no item is selected.
    ''' </summary>
    Public Function prGetSelectedValue(ByVal strPart As String) As Object
        Dim cbiX As ComboboxItem = TryCast(SelectedItem, ComboboxItem)
        If cbiX Is Nothing Then Return Nothing
        Select Case strPart
            Case "1" : Return cbiX.Tag
            Case "2" : Return cbiX.Tag2
        End Select
        Return cbiX.Value
    End Function
End Class
