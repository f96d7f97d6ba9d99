Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3852
        Public Shared Function ktt(ByVal objEnumerator As CoreAudioApi.MMDeviceEnumerator, ByVal enumFlow As CoreAudioApi.EDataFlow, ByVal enumState As CoreAudioApi.EDeviceState) As CoreAudioApi.MMDeviceCollection
            Return objEnumerator.EnumerateAudioEndPoints(enumFlow, enumState)
        End Function
    End Class
End Namespace
