Namespace Global.App.Instances
    Friend NotInheritable Class pn
        Public Shared Function gbg(ByVal objDevice As CoreAudioApi.MMDevice) As CoreAudioApi.EDeviceState
            Return objDevice.State
        End Function
    End Class
End Namespace
