Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor05
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As Control
            Return frm.btn_VideoSource2_Quality_AddPreset_Close
        End Function
    End Class
End Namespace
