Namespace Global.App.Instances
    Friend NotInheritable Class sn
        Public Shared Function ghj(ByVal objDevice As CoreAudioApi.MMDevice) As CoreAudioApi.PropertyStore
            Return objDevice.Properties
        End Function
    End Class
End Namespace
