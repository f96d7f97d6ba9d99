Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor02
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cb_VideoSource2_Preset_Framerate
        End Function
    End Class
End Namespace
