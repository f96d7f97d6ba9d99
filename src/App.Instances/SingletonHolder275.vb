Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder275
        Public Shared Function iov(ByVal frm As SynoNor.frmMain) As IntPtr
            Return frm.Handle
        End Function
    End Class
End Namespace
