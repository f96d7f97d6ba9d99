Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder4142
        Public Shared Function kxf(ByVal frm As SynoNor.frmMain) As Control
            Return frm.btn_VideoSource1_Device_Config
        End Function
    End Class
End Namespace
