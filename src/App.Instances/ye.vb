Namespace Global.App.Instances
    Friend NotInheritable Class ye
        Public Shared Sub gsv(ByVal objDevice As AForge.Video.DirectShow.VideoCaptureDevice)
            objDevice.Start()
        End Sub
    End Class
End Namespace
