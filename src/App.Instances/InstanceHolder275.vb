Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder275
        Public Shared Function igc(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource2_UseDevice
        End Function
    End Class
End Namespace
