Namespace Global.App.Instances
    Friend NotInheritable Class vo
        Public Shared Function gnn(ByVal colDevices As CoreAudioApi.MMDeviceCollection, ByVal intIndex As Integer) As CoreAudioApi.MMDevice
            Return colDevices(intIndex)
        End Function
    End Class
End Namespace
