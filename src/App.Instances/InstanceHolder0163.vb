Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0163
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As TextBox
            Return frm.txt_VideoSource1_Network_EditPresets_DeviceName
        End Function
    End Class
End Namespace
