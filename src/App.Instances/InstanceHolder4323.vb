Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder4323
        Public Shared Function mul(ByVal objProperties As CoreAudioApi.PropertyStore, ByVal intIndex As Integer) As CoreAudioApi.PropertyStoreProperty
            Return objProperties(intIndex)
        End Function
    End Class
End Namespace
