Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder046
        Public Shared Function hfe(ByVal objDevice As AForge.Video.DirectShow.VideoCaptureDevice) As Boolean
            Return objDevice.CheckIfCrossbarAvailable()
        End Function
    End Class
End Namespace
