Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder353
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As TextBox
            Return frm.txt_VideoSource1_Quality_PresetName
        End Function
    End Class
End Namespace
