Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor12
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As LinkLabel
            Return frm.ll_VideoSource2_Network_EditPresets_RemovePreset
        End Function
    End Class
End Namespace
