Namespace Global.App.Instances
    ''' <summary>
    ''' The controls whose values are kept between runs.
    ''' </summary>
    Friend NotInheritable Class InstanceHolder1483
        Public Shared Function GetValue(ByVal f As SynoNor.frmMain) As List(Of Control)
            Return f.SettingsControls
        End Function
    End Class
End Namespace
