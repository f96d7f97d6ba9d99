Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3133
        Public Shared Function mgs(ByVal frm As SynoNor.frmMain) As Control
            Return frm.btn_AudioSource_Config
        End Function
    End Class
End Namespace
