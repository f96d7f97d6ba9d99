Namespace Global.App.Instances
    Friend NotInheritable Class fa
        Public Shared Function fgf(ByVal frm As SynoNor.frmMain) As ComboBox
            Return frm.ddVideoSources0
        End Function
    End Class
End Namespace
