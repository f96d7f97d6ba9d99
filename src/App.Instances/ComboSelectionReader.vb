Namespace Global.App.Instances
    Friend NotInheritable Class ComboSelectionReader
        Public Shared Function GetSelection(ByVal cbX As ComboBox) As String
            Return cbX.Text
        End Function
    End Class
End Namespace
