Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder205
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cb_VideoSource2_Preset_Bitrate
        End Function
    End Class
End Namespace
