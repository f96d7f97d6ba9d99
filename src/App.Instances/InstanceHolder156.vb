Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder156
        Public Shared Function hse(ByVal objDevice As CoreAudioApi.MMDevice) As String
            Return objDevice.ID
        End Function
    End Class
End Namespace
