Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder4032
        Public Shared Function kvv(ByVal frm As SynoNor.frmMain) As Boolean
            Return frm.IsHandleCreated
        End Function
    End Class
End Namespace
