Namespace Global.App.Instances
    Friend NotInheritable Class InstanceHolder1643
        Public Shared Sub lso(ByVal objDevice As AForge.Video.DirectShow.VideoCaptureDevice, ByVal ptrParent As IntPtr)
            objDevice.DisplayCrossbarPropertyPage(ptrParent)
        End Sub
    End Class
End Namespace
