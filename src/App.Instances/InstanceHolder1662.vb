Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1662
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cb_VideoSource1_Preset_OutputWidth
        End Function
    End Class
End Namespace
