Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1142
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As Control
            Return frm.btn_VideoSource2_Quality_AddPreset_Close
        End Function
    End Class
End Namespace
