Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder155
        Public Shared Function hsc(ByVal frm As SynoNor.frmMain) As RadioButton
            Return frm.rb_AudioSource_EncodeOnVideoStream1
        End Function
    End Class
End Namespace
