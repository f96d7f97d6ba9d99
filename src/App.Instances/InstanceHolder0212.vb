Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0212
        Public Shared Function jcz(ByVal objDevice As CoreAudioApi.MMDevice) As CoreAudioApi.EDeviceState
            Return objDevice.State
        End Function
    End Class
End Namespace
