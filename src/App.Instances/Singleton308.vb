Namespace Global.App.Instances
    Friend NotInheritable Class Singleton308
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cb_VideoSource2_Network_AddressList
        End Function
    End Class
End Namespace
