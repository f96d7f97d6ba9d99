Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3553
        Public Shared Function mlq(ByVal frm As SynoNor.frmMain) As CheckBox
            Return frm.chk_VideoSource2_Network_Device_CaptureAudioIfAvailable
        End Function
    End Class
End Namespace
