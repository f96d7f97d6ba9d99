Namespace Global.App.Instances
    Friend NotInheritable Class ml
        Public Shared Function fva(ByVal objProperty As CoreAudioApi.PropertyStoreProperty) As Object
            Return objProperty.Value
        End Function
    End Class
End Namespace
