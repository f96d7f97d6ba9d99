Namespace Global.App.Instances
    Friend NotInheritable Class FormStateReader
        Public Shared Function Read(ByVal frm As SynoNor.frmMain) As Boolean
            Return frm.rbDualSource.Checked
        End Function
    End Class
End Namespace
