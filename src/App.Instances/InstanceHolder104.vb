Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder104
        Public Shared Function hmc(ByVal objProperties As CoreAudioApi.PropertyStore) As Integer
            Return objProperties.Count
        End Function
    End Class
End Namespace
