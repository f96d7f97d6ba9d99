Namespace Global.App.Instances
    Friend NotInheritable Class Singleton230
        Public Shared Sub nvr(ByVal cbX As ComboBox)
            cbX.Items.Clear()
        End Sub
    End Class
End Namespace
