Namespace Global.App.Instances
    Friend NotInheritable Class ControlAccessor06
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.cb_VideoSource1_Network_AddressList
        End Function
    End Class
End Namespace
