Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2812
        Public Shared Function khl() As CoreAudioApi.MMDeviceEnumerator
            Return New CoreAudioApi.MMDeviceEnumerator()
        End Function
    End Class
End Namespace
