Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3533
        Public Shared Function mlk(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cboSecondaryScreen
        End Function
    End Class
End Namespace
