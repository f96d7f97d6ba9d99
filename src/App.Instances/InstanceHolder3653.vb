Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3653
        Public Shared Function mmu(ByVal frm As SynoNor.frmMain) As CheckBox
            Return frm.chk_VideoSource2_Network_Device_PTZ
        End Function
    End Class
End Namespace
