Namespace Global.App.Instances
    Friend NotInheritable Class le
        Public Shared Function fsk(ByVal rbX As RadioButton) As Boolean
            Return rbX.Enabled
        End Function
    End Class
End Namespace
