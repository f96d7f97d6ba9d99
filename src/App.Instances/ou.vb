Namespace Global.App.Instances
    Friend NotInheritable Class ou
        Public Shared Function fzu(ByVal frm As SynoNor.frmMain) As Timer
            Return frm.tmrEncode
        End Function
    End Class
End Namespace
