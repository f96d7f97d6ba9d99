Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder145
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As SynoNor.CustomComboBox
            Return frm.cb_VideoSource1_Quality_PresetEditor
        End Function
    End Class
End Namespace
