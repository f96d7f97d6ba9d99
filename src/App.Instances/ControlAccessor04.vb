Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor04
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As CheckBox
            Return frm.cb_VideoSource2_Preset_ConstantBitrate
        End Function
    End Class
End Namespace
