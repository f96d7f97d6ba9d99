Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3713
        Public Shared Function mnm(ByVal frm As SynoNor.frmMain) As Control
            Return frm.btn_VideoSource2_Device_Config
        End Function
    End Class
End Namespace
