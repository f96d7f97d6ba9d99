Imports System.Reflection
Imports System.Drawing
Imports SynoNor

''' <summary>
''' Jobs 6-9 and 15: preview, record (pause, stop, maximum length, checks), VU meter, post-recording
''' join and live-broadcast registration, through the form's own buttons, timers and messages.
''' </summary>
Public Class RecordingTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Shared Function Rec(ByVal frm As frmMain) As clsActiveRecording
        Return CType(GetType(frmMain).GetField("globActiveRecording", Flags).GetValue(frm), clsActiveRecording)
    End Function

    ''' <summary>The form, started, with the recording parameters filled in and the stand-in microphone chosen.</summary>
    Private Shared Function ReadyForm(ByVal strTitle As String) As frmMain
        If IO.Directory.Exists(FileNames.IncompleteFilesFolder) Then IO.Directory.Delete(FileNames.IncompleteFilesFolder, True)
        Dim frm As frmMain = StartMainForm()
        frm.txtChannel.Text = "chan"
        frm.txtParamTitle.Text = strTitle
        frm.cboAudioDevice.SelectedIndex = frm.cboAudioDevice.Items.Cast(Of Object)().ToList().FindIndex(Function(o) o.ToString().Contains("Microphone"))
        Return frm
    End Function

    Private Shared Sub CloseForm(ByVal frm As frmMain)
        ' A recording still running when a test fails leaves no encoder behind.
        CallPrivate(frm, "EndEncoderProcesses")
        frm.Close()
        frm.Dispose()
    End Sub

    Private Shared Function Seconds(ByVal strFnP As String) As Double
        Using p As Process = Process.Start(New ProcessStartInfo("ffprobe", "-v error -show_entries format=duration -of csv=p=0 """ & strFnP & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim strOut As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return Double.Parse(strOut.Trim(), Globalization.CultureInfo.InvariantCulture)
        End Using
    End Function

    <Fact>
    Public Sub RecordingWritesItsFileCountsPausesAndIsJoinedAtStop()
        Dim frm As frmMain = ReadyForm("t1")
        Try
            frm.chkRecordMeeting.Checked = True
            Click(frm.btnStartRecording)
            ' ffmpeg takes a moment to write its first bytes on a busy machine.
            For intTry As Integer = 1 To 30
                Pump(500)
                If intTry >= 8 AndAlso Rec(frm) IsNot Nothing AndAlso IO.File.Exists(Rec(frm).FnP(0)) AndAlso New IO.FileInfo(Rec(frm).FnP(0)).Length > 0 Then Exit For
            Next
            Dim objRec As clsActiveRecording = Rec(frm)
            Assert.False(objRec.IsPreview)
            Assert.True(New IO.FileInfo(objRec.FnP(0)).Length > 0)
            Assert.NotEqual("00:00", frm.lblEncodingTimeElapsed.Text)
            ' Job 8: the encoder's levels reach the bars.
            Assert.True(frm.picVULeft.Width > 0)

            Click(frm.btn_Record_PauseResume)
            Assert.True(objRec.IsPaused)
            Pump(1000)
            Click(frm.btn_Record_PauseResume)
            Assert.False(objRec.IsPaused)
            Assert.Equal(1, objRec.PartNo(0))
            Pump(1500)

            Click(frm.btnStartRecording)
            ' Job 9: the two parts are joined into one file; the parts are removed.
            Assert.True(IO.File.Exists(objRec.FnP_PostFlatten(0)))
            Assert.InRange(Seconds(objRec.FnP_PostFlatten(0)), 3.0, 9.0)
            Assert.False(IO.File.Exists(objRec.FnP(0)))
            Assert.Equal("str26400", frm.btnStartRecording.Text)
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub LiveBroadcastIsRegisteredWhileRecordingAndReportedWhenTheMaximumLengthStopsIt()
        Using srv As New ServerRunner()
            ServerRunner.ForgetEncoder()
            Dim frm As frmMain = ReadyForm("t2")
            Try
                ' Registered and signed in on the login page: the sign-in gives the broadcast host.
                frm.btnStart.PerformClick()
                Pump(1000)
                ServerRunner.SignIn(frm)
                Assert.Equal("127.0.0.1:" & srv.Port, Prop.RTMPServerHostname)
                frm.chkLiveBroadcast.Checked = True
                frm.chkMaxRecordingLength.Checked = True
                frm.cboMaxRecordingLength.Text = "1"
                Click(frm.btnStartRecording)
                Pump(5000)
                Dim objRec As clsActiveRecording = Rec(frm)
                Dim strLive As String = IO.Path.Combine(srv.DataFolder, "broadcasts", Prop.EncoderKey, objRec.BroadcastUID & ".live")
                Assert.True(IO.File.Exists(strLive))
                Assert.True(objRec.LiveBroadcastLastRegisteredAt > DateTime.MinValue)
                ' A minute has passed: the next tick stops the recording.
                objRec.StartTime(0) = objRec.StartTime(0).AddMinutes(-1)
                Pump(2500)
                Assert.Equal("str26400", frm.btnStartRecording.Text)
                Assert.Contains("Ended", IO.File.ReadAllText(IO.Path.ChangeExtension(strLive, ".ended")))
            Finally
                Prop.RTMPServerHostname = ""
                CloseForm(frm)
            End Try
        End Using
    End Sub

    <Theory>
    <InlineData("chan", "")>
    <InlineData("", "t3")>
    Public Sub RecordingDoesNotStartWithoutItsRequiredParameters(ByVal strChannel As String, ByVal strTitle As String)
        Dim frm As frmMain = ReadyForm(strTitle)
        Try
            frm.txtChannel.Text = strChannel
            Click(frm.btnStartRecording)
            Pump(1000)
            Assert.Equal("str26400", frm.btnStartRecording.Text)
            Assert.Null(Rec(frm))
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub PreviewRunsThroughTheEncoderAndStops()
        Dim frm As frmMain = ReadyForm("t4")
        Try
            Click(frm.btnStartPreview)
            Pump(2000)
            Dim objRec As clsActiveRecording = Rec(frm)
            Assert.True(objRec.IsPreview)
            Dim objEncoder As Process = objRec.EncodeProcess(0)
            Assert.False(objEncoder.HasExited)
            CallPrivate(frm, "StopPreview", 0)
            Assert.True(objEncoder.HasExited)
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Theory>
    <InlineData(100, 50)>
    <InlineData(50, 100)>
    <InlineData(200, 25)>
    Public Sub VuMeterBarFollowsTheLevelWithGainAndPeak(ByVal intGain As Integer, ByVal intPercent As Integer)
        Dim frm As frmMain = ReadyForm("t5")
        Try
            Click(frm.btnStartPreview)
            Pump(1000)
            CallPrivate(frm, "EndEncoderProcesses")
            frm.trkVUGain.Value = intGain
            VUMeter.Reset()
            ' Five changes raise the peak to 1000, the sixth (500) is drawn.
            For Each intLevel As Integer In {200, 400, 600, 800, 1000, 500}
                Dim m As Message = Message.Create(frm.Handle, &H8002, IntPtr.Zero, New IntPtr(intLevel))
                CallPrivate(frm, "WndProc", m)
            Next
            Assert.Equal(CInt(frm.pnlVUMeter.Width * intPercent / 100), frm.picVULeft.Width)
            Assert.Equal(1000, VUMeter.LeftMax)
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub PreviewWindowMovesResizesAndTheMajorViewFollowsThePictureInPicture()
        Using frmHost As New Form With {.Size = New Size(900, 700)}
            Dim pnl1 As New Panel With {.Size = New Size(640, 360)}
            Dim pnl2 As New Panel With {.Size = New Size(320, 180), .Top = 370}
            frmHost.Controls.AddRange({pnl1, pnl2})
            frmHost.Show()
            Dim vp2 As New VideoPreviewWindow(pnl2, 320, 180)
            Dim vp1 As New VideoPreviewWindow(pnl1, 640, 360, vp2)
            vp1.SetType(PreviewType.MajorView)
            vp2.SetType(PreviewType.PiP)
            Dim btn1 As Control = CType(GetType(VideoPreviewWindow).GetField("_btn_Resizer", Flags).GetValue(vp1), Control)
            Dim Mouse = Sub(strEvent As String, x As Integer, y As Integer)
                            GetType(Control).GetMethod("OnMouse" & strEvent, Flags).Invoke(btn1, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                        End Sub
            ' Move: a press in the middle, a drag 30 px left and 20 px up (every second move is applied).
            Dim ptStart As Point = btn1.Location
            Mouse("Move", 50, 30)
            Mouse("Down", 50, 30)
            Mouse("Move", 20, 10)
            Mouse("Move", 20, 10)
            Mouse("Up", 20, 10)
            Assert.Equal(New Point(ptStart.X - 30, ptStart.Y - 20), btn1.Location)
            ' Resize from the right edge, 40 px narrower.
            Dim intW As Integer = btn1.Width
            Mouse("Move", intW, 20)
            Mouse("Down", intW, 20)
            Mouse("Move", intW - 40, 20)
            Mouse("Up", intW - 40, 20)
            Assert.Equal(intW - 40, btn1.Width)
            ' The picture-in-picture window ends a resize: the major view takes its size.
            Dim dlgEnd As [Delegate] = CType(GetType(VideoPreviewWindow).GetField("ResizeEndEvent", Flags).GetValue(vp2), [Delegate])
            dlgEnd.DynamicInvoke(New Point(0, 0), New Size(100, 60))
            Assert.Equal(New Size(100, 60), btn1.Size)
        End Using
    End Sub
End Class
