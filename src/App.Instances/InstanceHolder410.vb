Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder410
        Public Shared Function iwb(ByVal cbX As ComboBox) As Integer
            Return cbX.SelectedIndex
        End Function

        Public Shared Function GetSelectedIndex(ByVal cbX As ComboBox) As Integer
            Return iwb(cbX)
        End Function
    End Class
End Namespace
