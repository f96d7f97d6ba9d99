Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2222
        Public Shared Function kan(ByVal frm As SynoNor.frmMain) As CheckBox
            Return frm.chkRecordMeeting
        End Function
    End Class
End Namespace
