Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder417
        Public Shared Function jwb(ByVal frm As SynoNor.frmMain) As Timer
            Return frm.tmrEncodeTest
        End Function
    End Class
End Namespace
