Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder150
        Public Shared Function hrm(ByVal strText As String, ByVal strCaption As String, ByVal mbButtons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(strText, strCaption, mbButtons)
        End Function
    End Class
End Namespace
