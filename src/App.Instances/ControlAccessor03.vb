Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor03
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cb_VideoSource2_Preset_OutputWidth
        End Function
    End Class
End Namespace
