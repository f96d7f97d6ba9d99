Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor10
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource2_UseNetwork
        End Function
    End Class
End Namespace
