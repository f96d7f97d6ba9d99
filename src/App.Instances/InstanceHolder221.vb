Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder221
        Public Shared Function hzs(ByVal frm As SynoNor.frmMain) As CheckBox
            Return frm.chk_VideoSource1_Network_Device_CaptureAudioIfAvailable
        End Function
    End Class
End Namespace
