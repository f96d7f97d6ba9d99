Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder169
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As TextBox
            Return frm.txt_VideoSource1_Network_SelectedDBIDorURL
        End Function
    End Class
End Namespace
