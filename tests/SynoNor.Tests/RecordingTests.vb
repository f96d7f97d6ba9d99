Imports System.Reflection
Imports System.Drawing
Imports SynoNor

''' <summary>
''' Preview, record (pause, stop, maximum length, checks), VU meter, post-recording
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
        frm.EndEncoderProcesses()
        frm.Close()
        frm.Dispose()
    End Sub

    ''' <summary>The length of a file, or of its first stream of a kind ("v", "a").</summary>
    Private Shared Function Seconds(ByVal strFnP As String, Optional ByVal strStream As String = "") As Double
        Dim strEntries As String = If(strStream = "", "format=duration", "stream=duration -select_streams " & strStream & ":0")
        Using p As Process = Process.Start(New ProcessStartInfo("ffprobe", "-v error -show_entries " & strEntries & " -of csv=p=0 """ & strFnP & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim strOut As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return Double.Parse(strOut.Trim(), Globalization.CultureInfo.InvariantCulture)
        End Using
    End Function

    ''' <summary>The machine's time zone, as a user sets it (Nothing: the system's own).</summary>
    Private Shared Sub SetZone(ByVal strZone As String)
        Environment.SetEnvironmentVariable("TZ", strZone)
        TimeZoneInfo.ClearCachedData()
    End Sub

    <Fact>
    Public Sub RecordingWritesItsFileCountsPausesAndIsJoinedAtStop()
        ' On a clock west of UTC (the recording keeps its start time in UTC).
        Dim strZone As String = Environment.GetEnvironmentVariable("TZ")
        SetZone("America/New_York")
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
            ' The encoder's levels (its tone beeps once a second) move the bars, drawn in their colour.
            Dim lstWidths As New List(Of Integer)
            For intTry As Integer = 1 To 40
                Pump(50)
                lstWidths.Add(frm.picVULeft.Width)
            Next
            Assert.True(lstWidths.Distinct().Count() > 1)
            Assert.Equal(Color.Lime, frm.picVULeft.BackColor)

            Click(frm.btn_Record_PauseResume)
            Assert.True(objRec.IsPaused)
            Pump(1000)
            Click(frm.btn_Record_PauseResume)
            Assert.False(objRec.IsPaused)
            Assert.Equal(1, objRec.PartNo(0))
            Pump(1500)

            ' The stop does not wait on the clock: the zone is set back only if it still waits after a minute.
            Dim dtStop As Date = Date.UtcNow
            Using tmrZone As New Timer With {.Interval = 60000}
                AddHandler tmrZone.Tick, Sub() SetZone(strZone)
                tmrZone.Start()
                Click(frm.btnStartRecording)
            End Using
            Assert.True(Date.UtcNow.Subtract(dtStop).TotalSeconds < 60)
            ' The two parts are joined into one file, whose blank picture ends with the sound; the parts are removed.
            Assert.True(IO.File.Exists(objRec.FnP_PostFlatten(0)))
            Assert.InRange(Seconds(objRec.FnP_PostFlatten(0)), 3.0, 12.0)
            Assert.InRange(Seconds(objRec.FnP_PostFlatten(0), "v") - Seconds(objRec.FnP_PostFlatten(0), "a"), -0.5, 0.5)
            Assert.False(IO.File.Exists(objRec.FnP(0)))
            Assert.Equal("str26400", frm.btnStartRecording.Text)
        Finally
            SetZone(strZone)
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
    Public Sub AnEncoderEndedFromOutsideStopsTheRecording()
        Dim frm As frmMain = ReadyForm("t6")
        Try
            frm.chkRecordMeeting.Checked = True
            Click(frm.btnStartRecording)
            Pump(3000)
            Process.Start("kill", "-9 " & Rec(frm).EncodeProcess(0).Id).WaitForExit()
            Pump(4000)
            Assert.Equal("str26400", frm.btnStartRecording.Text)
        Finally
            CloseForm(frm)
        End Try
    End Sub

    <Fact>
    Public Sub RecordingAsksFirstWhenTheRecordingsDriveIsAlmostFull()
        Dim strSmallDrive As String = IO.Path.Combine(IO.Path.GetTempPath(), "synonor-small-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(strSmallDrive)
        Process.Start("mount", "-t tmpfs -o size=16m tmpfs " & strSmallDrive).WaitForExit()
        Dim objOut As IO.TextWriter = Console.Out
        Dim objLog As New IO.StringWriter()
        Dim frm As frmMain = ReadyForm("t7")
        Try
            Prop.BaseMP4Path = strSmallDrive & "/"
            ' An earlier test may have left the check on in the saved settings.
            If Not frm.mi_EnableDiskSpaceChecking.Checked Then frm.mi_EnableDiskSpaceChecking.PerformClick()
            ' Answered No, the question cancels the start and the record button is enabled again.
            DialogAnswer = DialogResult.No
            Dim intDialogs As Integer = Dialogs.Count
            Click(frm.btnStartRecording)
            Pump(500)
            DialogAnswer = DialogResult.None
            Assert.Equal(intDialogs + 1, Dialogs.Count)
            Assert.Null(Rec(frm))
            Assert.True(frm.btnStartRecording.Enabled)
            Console.SetOut(objLog)
            ' The question is closed unanswered, so the recording goes on and logs the question.
            Click(frm.btnStartRecording)
            Pump(1000)
            Assert.Contains("str62323str61970" & strSmallDrive, objLog.ToString())
        Finally
            DialogAnswer = DialogResult.None
            Console.SetOut(objOut)
            CloseForm(frm)
            Prop.BaseMP4Path = ""
            Process.Start("umount", "-l " & strSmallDrive).WaitForExit()
            IO.Directory.Delete(strSmallDrive)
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
    Public Sub VuMeterBarFollowsTheLevelWithGainAndPeak(ByVal intGain As Integer, ByVal intPercent As Integer)
        Dim frm As frmMain = ReadyForm("t5")
        Try
            Click(frm.btnStartPreview)
            Pump(1000)
            frm.EndEncoderProcesses()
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

    ''' <summary>The movable, resizable box a preview window shows, as the mouse finds it.</summary>
    Private Shared Function Box(ByVal pnlPreview As Panel) As Control
        Return pnlPreview.Controls.OfType(Of VideoPreviewWindow)().Single().Controls(0).Controls.OfType(Of CustomButton)().Single()
    End Function

    <Fact>
    Public Sub PreviewWindowsShowAtTheirSizeAndTheirBoxesMoveAndResizeWithTheMouse()
        Dim frm As frmMain = StartMainForm()
        Try
            Dim btn1 As Control = Box(frm.panVideoPreviewLeft0)
            Dim btn2 As Control = Box(frm.panVideoPreviewLeft1)
            Dim Mouse = Sub(ctl As Control, strEvent As String, x As Integer, y As Integer)
                            GetType(Control).GetMethod("OnMouse" & strEvent, Flags).Invoke(ctl, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                        End Sub
            Assert.Equal(frm.panVideoPreviewLeft0.Height, btn1.Parent.Parent.Height)
            ' Move: a press near the top left (the grab bar holds the bottom right), a drag 30 px left and 40 px
            ' up (every second move is applied).
            Dim ptStart As Point = btn1.Location
            Mouse(btn1, "Move", 20, 45)
            Mouse(btn1, "Down", 20, 45)
            Mouse(btn1, "Move", -10, 5)
            Mouse(btn1, "Move", -10, 5)
            Mouse(btn1, "Up", -10, 5)
            Assert.Equal(New Point(ptStart.X - 30, ptStart.Y - 40), btn1.Location)
            ' Resize from the left edge, 40 px wider (a press within 500 ms of the last would restore the default).
            Pump(600)
            Mouse(btn1, "Move", 2, 20)
            Mouse(btn1, "Down", 2, 20)
            Mouse(btn1, "Move", -38, 20)
            Mouse(btn1, "Up", -38, 20)
            Assert.Equal(New Rectangle(ptStart.X - 70, ptStart.Y - 40, 200, btn2.Height), btn1.Bounds)
            ' The grab bar: 20 px wider, the height taking the shape of the picture-in-picture window's box.
            Dim picGrab As Control = btn1.Controls(0)
            Mouse(picGrab, "Down", 10, 10)
            Mouse(picGrab, "Move", 30, 10)
            Mouse(picGrab, "Up", 30, 10)
            Assert.Equal(New Size(220, CInt(220 * btn2.Height / btn2.Width)), btn1.Size)
            ' The picture-in-picture window's box moves.
            ptStart = btn2.Location
            Mouse(btn2, "Down", 20, 20)
            Mouse(btn2, "Move", 0, 10)
            Mouse(btn2, "Move", 0, 10)
            Mouse(btn2, "Up", 0, 10)
            Assert.Equal(New Point(ptStart.X - 20, ptStart.Y - 10), btn2.Location)
        Finally
            CloseForm(frm)
        End Try
    End Sub
End Class
