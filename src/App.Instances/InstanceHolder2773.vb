Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2773
        Public Shared Function mcm(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource2_UseScreen
        End Function
    End Class
End Namespace
