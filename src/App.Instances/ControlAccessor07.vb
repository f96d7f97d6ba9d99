Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor07
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As Label
            Return frm.lbl_VideoSource1_Network_Device_NoDevicesPresent
        End Function
    End Class
End Namespace
