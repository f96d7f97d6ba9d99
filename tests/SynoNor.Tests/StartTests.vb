Imports SynoNor

''' <summary>
''' Job 1: the program starts. The main form is made as My.MyApplication makes it, loads and shows,
''' and its device lists hold the devices the stand-in devices file names.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainFormOpensWithTheDevicesOfTheDevicesFile()
        Dim frm As frmMain = StartMainForm()
        Try
            Assert.True(frm.Visible)
            Dim lstVideo As String() = frm.ddVideoSources0.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
            Dim lstAudio As String() = frm.cboAudioDevice.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
            Assert.Contains(lstVideo, Function(s) s.Contains("HD Webcam C270"))
            Assert.Contains(lstVideo, Function(s) s.Contains("USB Capture Card"))
            Assert.Contains(lstAudio, Function(s) s.Contains("Line In (USB Audio Device)"))
        Finally
            frm.Close()
            frm.Dispose()
        End Try
    End Sub
End Class
