Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder2292
        Public Shared Function kbh(ByVal colDevices As CoreAudioApi.MMDeviceCollection) As Integer
            Return colDevices.Count
        End Function
    End Class
End Namespace
