Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder253
        Public Shared Function ido(ByVal frm As SynoNor.frmMain) As Control
            Return frm.txt_Details_Title
        End Function
    End Class
End Namespace
