Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3273
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As Label
            Return frm.lbl_VideoSource2_Network_Device_NoDevicesPresent
        End Function
    End Class
End Namespace
