Namespace Global.App.Instances
    Friend NotInheritable Class ee
        Public Shared Function fep(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource2_UseNetwork
        End Function
    End Class
End Namespace
