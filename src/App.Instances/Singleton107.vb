Namespace Global.App.Instances
    Friend NotInheritable Class Singleton107
        Public Shared Sub nhm(ByVal frm As SynoNor.frmMain)
            frm.EndEncoderProcesses()
        End Sub
    End Class
End Namespace
