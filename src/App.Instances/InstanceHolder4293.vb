Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder4293
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As SynoNor.CustomComboBox
            Return frm.cb_VideoSource2_Quality_PresetEditor
        End Function
    End Class
End Namespace
