Namespace Global.App.Instances
    Friend NotInheritable Class Singleton113
        Public Shared Function nie(ByVal objDevice As AForge.Video.DirectShow.VideoCaptureDevice) As Boolean
            Return objDevice.IsRunning
        End Function
    End Class
End Namespace
