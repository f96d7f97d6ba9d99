Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder3143
        Public Shared Function mgu(ByVal strMoniker As String) As AForge.Video.DirectShow.VideoCaptureDevice
            Return New AForge.Video.DirectShow.VideoCaptureDevice(strMoniker)
        End Function
    End Class
End Namespace
