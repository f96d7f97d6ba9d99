Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0862
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As SynoNor.CustomComboBox
            Return frm.cb_VideoSource1_Network_EditPresets_AddressList
        End Function
    End Class
End Namespace
