Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2962
        Public Shared Function kjh(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource1_NoVideo
        End Function
    End Class
End Namespace
