Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder115
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As TextBox
            Return frm.txt_VideoSource2_Network_EditPresets_DevicePassword
        End Function
    End Class
End Namespace
