Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder153
        Public Shared Function GetControl(ByVal frm As SynoNor.frmMain) As TextBox
            Return frm.txt_VideoSource2_Quality_PresetName
        End Function
    End Class
End Namespace
