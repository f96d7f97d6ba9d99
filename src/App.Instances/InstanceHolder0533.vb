Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder0533
        Public Shared Sub lfy(ByVal objDevice As AForge.Video.DirectShow.VideoCaptureDevice)
            objDevice.SignalToStop()
        End Sub
    End Class
End Namespace
