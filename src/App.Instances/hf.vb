Namespace Global.App.Instances
    Friend NotInheritable Class hf
        Public Shared Function fkp(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource1_UseNetwork
        End Function
    End Class
End Namespace
