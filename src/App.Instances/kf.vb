Namespace Global.App.Instances
    Friend NotInheritable Class kf
        Public Shared Function fqk(ByVal frm As SynoNor.frmMain) As CheckBox
            Return frm.chk_VideoSource1_Network_Device_PTZ
        End Function
    End Class
End Namespace
