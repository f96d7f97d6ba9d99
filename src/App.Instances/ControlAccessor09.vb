Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor09
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As TextBox
            Return frm.txt_VideoSource1_Network_EditPresets_DevicePassword
        End Function
    End Class
End Namespace
