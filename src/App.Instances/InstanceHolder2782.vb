Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2782
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cboVideoQuality2
        End Function
    End Class
End Namespace
