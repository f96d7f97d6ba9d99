Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1042
        Public Shared Function jmr(ByVal frm As SynoNor.frmMain) As TextBox
            Return frm.txt_Details_Title
        End Function
    End Class
End Namespace
