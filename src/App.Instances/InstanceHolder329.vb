Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder329
        Public Shared Function imm(ByVal frm As SynoNor.frmMain) As Control
            Return frm.btnStartRecording
        End Function
    End Class
End Namespace
