Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder208
        Public Shared Function hye(ByVal objDevice As CoreAudioApi.MMDevice) As String
            Return objDevice.FriendlyName
        End Function
    End Class
End Namespace
