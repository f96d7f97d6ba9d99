Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder069
        Public Shared Function hhw(ByVal frm As SynoNor.frmMain) As Timer
            Return frm.tmr_Preview
        End Function
    End Class
End Namespace
