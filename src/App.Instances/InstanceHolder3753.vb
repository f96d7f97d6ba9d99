Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3753
        Public Shared Function mny(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.ddVideoSources1
        End Function
    End Class
End Namespace
