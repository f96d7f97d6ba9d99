Namespace Global.App.Instances
    Friend NotInheritable Class CheckBoxCheckedReader
        Public Shared Function gkz(ByVal chk As CheckBox) As Boolean
            Return chk.Checked
        End Function

        Public Shared Function IsChecked(ByVal chk As CheckBox) As Boolean
            Return gkz(chk)
        End Function
    End Class
End Namespace
