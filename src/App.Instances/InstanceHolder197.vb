Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder197
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As LinkLabel
            Return frm.ll_VideoSource1_Quality_RemovePreset
        End Function
    End Class
End Namespace
