Namespace Global.App.Instances
    Friend NotInheritable Class bvd
        Public Shared Function kop(ByVal frm As SynoNor.frmMain) As Timer
            Return frm.tmrEncodeTest
        End Function
    End Class
End Namespace
