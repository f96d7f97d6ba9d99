Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder072
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As Control
            Return frm.pnl_TPVideoQuality1_PresetEditor
        End Function
    End Class
End Namespace
