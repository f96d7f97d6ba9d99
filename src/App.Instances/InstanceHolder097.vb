Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder097
        Public Shared Function hli(ByVal frm As SynoNor.frmMain) As CheckBox
            Return frm.chkLiveBroadcast
        End Function
    End Class
End Namespace
