Namespace Global.App.Instances
    Friend NotInheritable Class SingletonHolder414
        Public Shared Sub jvj(ByVal frm As SynoNor.frmMain, ByVal curX As Cursor)
            frm.Cursor = curX
        End Sub
    End Class
End Namespace
