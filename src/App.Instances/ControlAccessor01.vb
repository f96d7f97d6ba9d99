Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor01
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As Control
            Return frm.btn_VideoSource2_Quality_AddPreset_Save
        End Function
    End Class
End Namespace
