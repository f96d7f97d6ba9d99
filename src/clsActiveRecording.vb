Public Class clsActiveRecording
End Class
