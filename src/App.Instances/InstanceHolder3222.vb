Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3222
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cb_VideoSource1_Preset_Framerate
        End Function
    End Class
End Namespace
