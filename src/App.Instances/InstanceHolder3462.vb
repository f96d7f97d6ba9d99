Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3462
        Public Shared Function kpd(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource1_Screen_CaptureMonitor
        End Function
    End Class
End Namespace
