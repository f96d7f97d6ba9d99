Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0882
        Public Shared Function jkv(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource1_UseDevice
        End Function
    End Class
End Namespace
