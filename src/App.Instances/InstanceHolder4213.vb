Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder4213
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As CheckBox
            Return frm.cb_VideoSource1_Preset_ConstantBitrate
        End Function
    End Class
End Namespace
