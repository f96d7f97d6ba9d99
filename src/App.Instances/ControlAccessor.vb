Namespace Global.App.Instances
    ''' <summary>
    ''' The audio sync adjustment box of the main form.
    ''' </summary>
    Friend NotInheritable Class ControlAccessor
        Public Shared Function GetValue(ByVal f As SynoNor.frmMain) As Control
            Return f.tbAudioSyncAdjustment
        End Function
    End Class
End Namespace
