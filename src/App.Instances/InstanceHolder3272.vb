Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3272
        Public Shared Function kmv() As SynoNor.clsActiveRecording
            Return New SynoNor.clsActiveRecording()
        End Function
    End Class
End Namespace
