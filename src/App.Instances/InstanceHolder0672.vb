Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0672
        Public Shared Function jij(ByVal frm As SynoNor.frmMain) As Cursor
            Return frm.Cursor
        End Function
    End Class
End Namespace
