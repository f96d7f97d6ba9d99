Namespace Global.App.Instances
    Friend NotInheritable Class Singleton224
        Public Shared Sub nuz(ByVal objDevice As AForge.Video.DirectShow.VideoCaptureDevice, ByVal ptrParent As IntPtr)
            objDevice.DisplayPropertyPage(ptrParent)
        End Sub
    End Class
End Namespace
