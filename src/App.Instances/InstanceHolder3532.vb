Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3532
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As Control
            Return frm.pnl_TPVideoQuality2_PresetEditor
        End Function
    End Class
End Namespace
