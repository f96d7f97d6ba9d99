' Stand-in for AForge.Video and AForge.Video.DirectShow (DirectShow capture devices).
Namespace AForge.Video.DirectShow
    Public Class FilterInfoCollection
    End Class
End Namespace
