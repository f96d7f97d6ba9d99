Namespace Global.App.Instances
    Friend NotInheritable Class hi
        Public Shared Function fkv(ByVal frm As SynoNor.frmMain) As Control
            Return frm.btn_Record_PauseResume
        End Function
    End Class
End Namespace
