Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder4362
        Public Shared Function kzv(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cboAudioDevice
        End Function
    End Class
End Namespace
