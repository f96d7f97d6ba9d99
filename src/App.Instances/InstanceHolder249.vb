Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder249
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cb_VideoSource1_Preset_Bitrate
        End Function
    End Class
End Namespace
