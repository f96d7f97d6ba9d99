Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder379
        Public Shared Function isl(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource1_UseScreen
        End Function
    End Class
End Namespace
