Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder327
        Public Shared Function img(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_VideoSource1_UseImageFile
        End Function
    End Class
End Namespace
