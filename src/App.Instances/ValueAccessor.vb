Namespace Global.App.Instances
    ''' <summary>
    ''' The audio sync adjustment read from Ini.txt.
    ''' </summary>
    Friend NotInheritable Class ValueAccessor
        Public Shared Function GetValue(ByVal f As Form) As String
            Return SynoNor.Ini.AUDIO_SYNC_ADJUSTMENT
        End Function
    End Class
End Namespace
