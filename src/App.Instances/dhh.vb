Namespace Global.App.Instances
    Friend NotInheritable Class dhh
        Public Shared Sub nnu(ByVal rbX As RadioButton, ByVal boolChecked As Boolean)
            rbX.Checked = boolChecked
        End Sub
    End Class
End Namespace
