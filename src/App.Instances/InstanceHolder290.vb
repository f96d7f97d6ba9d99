Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder290
        Public Shared Function ihw(ByVal rbX As RadioButton) As Boolean
            Return rbX.Checked
        End Function

        Public Shared Function IsChecked(ByVal rbX As RadioButton) As Boolean
            Return ihw(rbX)
        End Function
    End Class
End Namespace
