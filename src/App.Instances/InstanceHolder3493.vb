Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3493
        Public Shared Function mkw(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource2_Screen_CaptureMonitor
        End Function
    End Class
End Namespace
