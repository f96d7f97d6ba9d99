Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder101
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As LinkLabel
            Return frm.ll_VideoSource2_Quality_RemovePreset
        End Function
    End Class
End Namespace
