Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder271
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As Control
            Return frm.btn_VideoSource2_Network_EditPresets_Device_SaveDevice
        End Function
    End Class
End Namespace
