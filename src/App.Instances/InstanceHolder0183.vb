Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0183
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cboVideoQuality1
        End Function
    End Class
End Namespace
