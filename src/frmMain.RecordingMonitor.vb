' Watches an active recording once per timer tick and reacts to custom window messages sent about
' its encoder streams. OnRecordingTick runs from tmrEncode and turns the timer off while it works.
' It fills in stream start times, checks that encoder processes and output files are still there,
' updates the elapsed and remaining time, and calls StopRecording with a numeric reason code when
' something fails. WndProc handles messages &H8001 to &H8006, which report stream exits, audio
' levels, stream readiness, confirmed start times, start retries and broadcast failure, and writes
' them into the shared globActiveRecording state that the tick reads. BuildStatusMessage tries two
' builders in turn and falls back to BuildDiagnosticsReport, which fills in settings text and
' saves it.
Option Compare Text

Imports System.Data.Odbc
Imports System.IO
Imports System.ComponentModel
Imports BusylightSDK
Imports Microsoft.Web.WebView2
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports System.Management
Imports System.Media
Imports System.Runtime.InteropServices
Imports AForge.Video
Imports AForge.Video.DirectShow

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The timer is switched back on only at the very end, so every Exit Sub path leaves tmrEncode
    ''' disabled. Exit Try and caught exceptions fall through to the re-enable, which means a "not
    ''' ready yet" case simply retries on the next tick.
    ''' </summary>
    Private Sub OnRecordingTick(sender As System.Object, e As System.EventArgs)
        ' Stays Nothing until the first live-broadcast registration, where it is passed to the
        ' PendingState constructor.
        Dim state As PendingState = Nothing
        tmrEncode.Enabled = False
        Try
            ' This stop-flag check is repeated between stages, so once the flag is set the tick
            ' stops doing work partway through and leaves the timer off.
            If globBoolInSubRecordStop Then
                subLog("")
                Exit Sub
            End If

            ' The upper bound is 1 for dual encode and 0 otherwise, so one or two streams are
            ' visited. If any stream's output file does not exist yet, Exit Try skips the rest of
            ' the tick and the next tick tries again. For example, with dual encode, stream 0's
            ' file present and stream 1's file missing, StartTime(0) is set here but nothing else
            ' runs this tick.
            For intStreamIdx As Integer = 0 To CInt(IIf(globActiveRecording.IsDualEncode, 1, 0))
                If globActiveRecording.StartTime(intStreamIdx) = DateTime.MinValue Then
                    If Not File.Exists(globActiveRecording.FnP(intStreamIdx)) Then
                        Exit Try
                    End If
                    ' The file's creation time is only a first estimate. A later &H8004 message in
                    ' WndProc overwrites it with the time the encoder confirms.
                    globActiveRecording.StartTime(intStreamIdx) = File.GetCreationTimeUtc(globActiveRecording.FnP(intStreamIdx))
                End If
            Next

            If globActiveRecording.StartTime(0) <> DateTime.MinValue Then
                ' From here on the tick runs every second, which the elapsed-time display and the
                ' Mod 60 registration check below rely on.
                tmrEncode.Interval = 1000
                If Not IsNothing(btnRecordStop) Then
                    ' Stop is offered only after at least one second of recording, and never while
                    ' paused.
                    If DateTime.UtcNow.Subtract(globActiveRecording.StartTime(0)).TotalSeconds >= 1 AndAlso Not globActiveRecording.IsPaused Then
                        btnRecordStop.Enabled = True
                    End If
                End If
            End If

            If globBoolInSubRecordStop Then
                subLog("")
                Exit Sub
            End If

            If globActiveRecording.StartTime(0) <> DateTime.MinValue Then
                If chkLiveBroadcast.Checked Then
                    Dim blnRegister As Boolean = False
                    If globActiveRecording.LiveBroadcastLastRegisteredAt = DateTime.MinValue Then
                        blnRegister = True
                    End If
                    ' Math.Round makes the Mod 60 test pass on ticks about a whole number of
                    ' minutes after the last registration, for example at 119.6 s, which rounds to
                    ' 120. Re-registration also requires more than 86400 seconds to have passed.
                    ' When LiveBroadcastLastRegisteredAt is still MinValue, the elapsed span is
                    ' huge, so the first pass registers.
                    If blnRegister OrElse Math.Round(DateTime.UtcNow.Subtract(globActiveRecording.LiveBroadcastLastRegisteredAt).TotalSeconds) Mod 60 = 0 Then
                        If DateTime.UtcNow.Subtract(globActiveRecording.LiveBroadcastLastRegisteredAt).TotalSeconds > 86400 Then
                            subVRRegister()
                            qaVR_Register(Me)
                        End If
                    End If

                    ' On first registration, the server connection is checked before any work is
                    ' queued. If it fails, recording stops with reason 1, passing the data file
                    ' path derived from stream 0's output.
                    If blnRegister Then
                        state = New PendingState(state)
                        state.Form = Me
                        Dim strDataFileFnP As String = funcGetDataFileFnPFromMP4FnP(globActiveRecording.FnP(0))
                        If Not CheckVRConnection(False) Then
                            StopRecording(1, False, "" & strDataFileFnP & "")
                            Exit Sub
                        End If
                        Prop.CurrentQueueItem = New QueueItem()
                        Prop.CurrentQueueItem.DataFileFnP = funcGetDataFileFnPFromMP4FnP(globActiveRecording.FnP(0))
                        ' The server URL travels in state.Tag to state.DoWork on a worker thread,
                        ' and OnBackgroundWorkCompleted receives the completion.
                        Dim worker As BackgroundWorker = New BackgroundWorker()
                        state.Tag = GetServerUrl()
                        AddHandler worker.DoWork, AddressOf state.DoWork
                        AddHandler worker.RunWorkerCompleted, AddressOf OnBackgroundWorkCompleted
                        worker.RunWorkerAsync()
                    End If
                End If
            End If

            ' Stream 1's encoder is checked only for dual encode that is not paused.
            ' GetProcessById throws when no process has the id, so a vanished encoder normally
            ' lands in the Catch. The Catch treats it as stopped only while recording a meeting.
            For Idx As Integer = 0 To If(globActiveRecording.IsDualEncode AndAlso Not globActiveRecording.IsPaused, 1, 0)
                Dim blnEncodingStoppedExternally As Boolean = False
                Try
                    If Process.GetProcessById(globActiveRecording.EncodeProcessID(Idx)) Is Nothing Then
                        blnEncodingStoppedExternally = True
                        subLogErr(New Exception("VR Error - Encoding has stopped unintentionally (probably queue item " & CStr(Idx) & " was incorrectly moved in Premiere Pro). Temporarily pausing to setup new encoding process, and will try to resume automatically. You should dismiss other move queue item warning messages and check that the queue order is correct to avoid errors from being shown in the future."), "")
                    End If
                Catch ex As Exception
                    If chkRecordMeeting.Checked Then
                        blnEncodingStoppedExternally = True
                        subLogErr(New Exception("VR Error - Encoding has stopped unintentionally (probably queue item " & CStr(Idx) & "); temporarily pausing to setup new encoding process and will try to resume automatically"), "")
                    End If
                End Try

                ' A lost encoder stops the recording with reason 2 and ends the tick without
                ' re-enabling the timer.
                If blnEncodingStoppedExternally Then
                    StopRecording(2, False, "")
                    Exit Sub
                End If
            Next

            If globBoolInSubRecordStop Then
                subLog("")
                Exit Sub
            End If

            If Not globActiveRecording.DisableTimeElapsedDisplay Then
                Dim strText As String = ""
                If chkRecordMeeting.Checked Then
                    strText = "Recording:"
                    If chkLiveBroadcast.Checked Then
                        strText = strText & "VR"
                    End If
                Else
                    strText = "Encoding:"
                End If

                ' Elapsed time is now minus StartTime(0) minus the accumulated pause seconds. For
                ' example, starting 100 s ago with 15 s of pauses gives 85, shown formatted. It
                ' reads 0 until WndProc receives the encoder's start confirmation.
                Dim decText As Decimal = CDec(DateTime.UtcNow.Subtract(globActiveRecording.StartTime(0)).TotalSeconds - CDbl(globActiveRecording.TotalPauseTimeSecs))
                If Not globActiveRecording.EncoderHasConfirmedStreamStartTime Then
                    decText = 0
                End If

                lblEncodingTimeElapsed.Text = funcSecondsToFormattedTime(Math.Round(decText))
                ' The status line is the mode prefix ("Recording:", optionally followed by "VR",
                ' or "Encoding:") joined directly to the formatted elapsed time.
                SetOutputFile(strText & lblEncodingTimeElapsed.Text)

                ' -1 means healthy. Otherwise the value is a failure code: 0 or 1 means the stream
                ' 0 or stream 1 process is gone, 2 or 3 means its output file is missing, 4 or 5
                ' means FileCSV.WriteAccess returned False for it, and 6 means an exception
                ' occurred. None of these checks run until 20 seconds after
                ' globDtTmrEncodingEnabled. The first code found skips the remaining checks via
                ' Exit Try.
                Dim intEncStopped As Integer = -1

                Try
                    Dim decSecsSinceEnabled As Decimal = CDec(DateTime.UtcNow.Subtract(globDtTmrEncodingEnabled).TotalSeconds)
                    If decSecsSinceEnabled >= 20 Then
                        Try
                            Dim intProcessId As Integer = Process.GetProcessById(globActiveRecording.EncodeProcessID(0)).Id
                        Catch ex As Exception
                            intEncStopped = 0
                        End Try
                        If intEncStopped > -1 Then Exit Try
                    End If

                    ' The second process is checked only when dual encoding is on.
                    If decSecsSinceEnabled >= 20 AndAlso globActiveRecording.IsDualEncode Then
                        Try
                            Dim intProcessId2 As Integer = Process.GetProcessById(globActiveRecording.EncodeProcessID(1)).Id
                        Catch ex As Exception
                            intEncStopped = 1
                        End Try
                        If intEncStopped > -1 Then Exit Try
                    End If

                    If decSecsSinceEnabled >= 20 Then
                        If Not File.Exists(globActiveRecording.FnP(0)) Then
                            intEncStopped = 2
                        ElseIf globActiveRecording.IsDualEncode Then
                            If Not File.Exists(globActiveRecording.FnP(1)) Then
                                intEncStopped = 3
                            End If
                        End If
                    End If

                    If decSecsSinceEnabled >= 20 Then
                        ' Stream 1's file is checked only when stream 0's file passed, so code 4
                        ' takes precedence over 5.
                        If Not FileCSV.WriteAccess(globActiveRecording.FnP(0), ptNone) Then
                            intEncStopped = 4
                        ElseIf globActiveRecording.IsDualEncode Then
                            If Not FileCSV.WriteAccess(globActiveRecording.FnP(1), ptNone) Then
                                intEncStopped = 5
                            End If
                        End If
                    End If
                Catch ex As Exception
                    subLogErr(ex, "")
                    intEncStopped = 6
                End Try

                If globBoolInSubRecordStop Then
                    subLog("")
                    Exit Sub
                End If

                ' The code is stored as text in RecordingFailedReason and shown, and the stop uses
                ' the same reason 2 as a lost encoder above.
                If intEncStopped > -1 Then
                    globActiveRecording.RecordingFailedReason = "" & CStr(intEncStopped) & ""
                    SetOutputFile(globActiveRecording.RecordingFailedReason)
                    StopRecording(2, False, "")
                    Exit Sub
                End If

                ' An imposed limit switches the max-length option on and writes the limit into the
                ' box only when the box is not numeric or the option is unchecked. A numeric user
                ' value that is already checked, such as 90 under an imposed 60, is kept.
                If globIntImposedRecordingLimitMins > 0 Then
                    If Not IsNumeric(cboMaxRecordingLength.Text) OrElse Not chkMaxRecordingLength.Checked Then
                        chkMaxRecordingLength.Checked = True
                        cboMaxRecordingLength.Text = globIntImposedRecordingLimitMins.ToString()
                    End If
                End If

                If IsNumeric(cboMaxRecordingLength.Text) AndAlso chkMaxRecordingLength.Checked Then
                    ' The display uses rounded elapsed time, but the stop test below uses the
                    ' unrounded value. With a 30-minute limit and 1799.6 s elapsed, the display
                    ' shows 0 remaining, yet 1800 - 1799.6 = 0.4 is above 0, so the stop happens
                    ' on the next tick.
                    Dim intSecsRemaining As Integer = CInt(CInt(cboMaxRecordingLength.Text) * 60 - Math.Round(decText))
                    lblTmp.Text = funcSecondsToFormattedTime(Math.Round(CDec(intSecsRemaining)))
                    If CInt(cboMaxRecordingLength.Text) * 60 - decText <= 0 Then
                        ' The elapsed label is pinned to exactly the limit before stopping with
                        ' reason 4.
                        lblEncodingTimeElapsed.Text = funcSecondsToFormattedTime(CInt(cboMaxRecordingLength.Text.Split(" "c)(0)) * 60)
                        lblTmp.Text = ""
                        If globBoolInSubRecordStop Then
                            subLog("")
                            Exit Sub
                        End If
                        StopRecording(4, False, "")
                        Exit Sub
                    End If
                Else
                    lblTmp.Text = ""
                End If
            End If

            ' Rounding makes this match hold for roughly a minute-wide window. For a setting of
            ' 30, that is from about 29.5 to 30.5 minutes after LastPausedAt. The sequence pauses,
            ' waits 2 seconds, restarts encoding of stream 0's file when not in meeting mode, then
            ' resumes, and exits without re-enabling the timer.
            If Math.Round(DateTime.UtcNow.Subtract(globActiveRecording.LastPausedAt).TotalMinutes) = globIntPauseAndResumeAfterXMinutes Then
                subLog("" & CStr(globIntPauseAndResumeAfterXMinutes) & "")
                TogglePause(Nothing, Nothing)
                subWait(2)
                If Not chkRecordMeeting.Checked Then
                    StartEncoding(globActiveRecording.FnP(0), False)
                End If
                subLog("")
                TogglePause(Nothing, Nothing)
                Exit Sub
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        tmrEncode.Enabled = True
    End Sub

    ''' <summary>
    ''' Codes &amp;H8001 to &amp;H8006 are in the WM_APP range reserved for application-defined
    ''' messages. Every message, custom or not, is still passed to MyBase.WndProc unless an
    ''' exception is thrown first.
    ''' </summary>
    <DebuggerStepThrough()>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            If m.Msg = &H8001 Then
                ' With WParam 1, LParam is a process id matched against up to three encoder
                ' processes. A match disables the tick timer and stops with reason 5, naming the
                ' stream. An unmatched id is logged, and execution breaks into the debugger if one
                ' is attached.
                If m.WParam.ToInt32() = 1 Then
                    Dim strStream As String = ""
                    If globActiveRecording.EncodeProcess(0) IsNot Nothing AndAlso m.LParam.ToInt32() = globActiveRecording.EncodeProcess(0).Id Then
                        strStream = "Stream 1"
                    ElseIf globActiveRecording.EncodeProcess(1) IsNot Nothing AndAlso m.LParam.ToInt32() = globActiveRecording.EncodeProcess(1).Id Then
                        strStream = "Stream 2"
                    ElseIf globActiveRecording.EncodeProcess(2) IsNot Nothing AndAlso m.LParam.ToInt32() = globActiveRecording.EncodeProcess(2).Id Then
                        strStream = "Stream 3"
                    End If

                    If strStream <> "" Then
                        tmrEncode.Enabled = False
                        StopRecording(5, False, "" & strStream & "")
                    Else
                        If Debugger.IsAttached Then
                            Debugger.Break()
                        End If
                        Dim strMessage As String = ""
                        Dim intProcessId As Integer = m.LParam.ToInt32()
                        subLogErr(New Exception(strMessage & intProcessId.ToString()), "")
                    End If
                End If
            ElseIf m.Msg = &H8002 Then
                ' WParam 0 carries the left level and any other value the right. A value equal to
                ' the channel's last one is ignored. Max is raised before drawing, and Last is
                ' updated after it, so UpdateVuMeter sees the previous value as Last. One Count is
                ' shared by both channels, so the first five changed values from either channel
                ' are counted but not drawn.
                If m.WParam.ToInt32() = 0 Then
                    Dim intLeft As Integer = m.LParam.ToInt32()
                    If intLeft <> VUMeter.LeftLast Then
                        If intLeft > VUMeter.LeftMax Then
                            VUMeter.LeftMax = intLeft
                        End If
                        If VUMeter.Count < 5 Then
                            VUMeter.Count += 1
                        Else
                            UpdateVuMeter(intLeft, True)
                        End If
                        VUMeter.LeftLast = intLeft
                    End If
                Else
                    Dim intRight As Integer = m.LParam.ToInt32()
                    If intRight <> VUMeter.RightLast Then
                        If intRight > VUMeter.RightMax Then
                            VUMeter.RightMax = intRight
                        End If
                        If VUMeter.Count < 5 Then
                            VUMeter.Count += 1
                        Else
                            UpdateVuMeter(intRight, False)
                        End If
                        VUMeter.RightLast = intRight
                    End If
                End If
            ElseIf m.Msg = &H8003 Then
                subLog("" & CStr(m.LParam.ToInt32()) & "")
                ' Setting NextStreamOKToStart records that the stream given in LParam reported
                ' ready.
                globActiveRecording.NextStreamOKToStart = True
            ElseIf m.Msg = &H8004 Then
                ' Before any pause, WParam is read as milliseconds since the stream started;
                ' multiplying by -10000 converts it to negative ticks. For example, WParam 250
                ' gives a start time of now minus 250 ms for the stream index in LParam. After a
                ' pause, only stream 0's message counts, and it adds the pause length minus one
                ' second. A pause from 12:00:00 ending with a message at 12:00:31 adds 30 s.
                If Not globActiveRecording.HasBeenPaused Then
                    globActiveRecording.EncoderHasConfirmedStreamStartTime = True
                    globActiveRecording.StartTime(m.LParam.ToInt32()) = DateTime.UtcNow.AddTicks(m.WParam.ToInt64() * -10000)
                    subLog("" & CStr(m.LParam.ToInt32()) & "" & CStr(globActiveRecording.StartTime(m.LParam.ToInt32())) & "")
                    ' The encode test timer starts only when a positive test frequency is
                    ' configured.
                    If globIntEncodeTestFrequencySecs > 0 Then
                        subLog("")
                        tmrEncodeTest.Enabled = True
                    End If
                ElseIf Not globActiveRecording.IsPaused Then
                    If m.LParam.ToInt32() = 0 Then
                        globActiveRecording.TotalPauseTimeSecs += DateTime.UtcNow.Subtract(globActiveRecording.LastPausedAt).TotalSeconds - 1
                        subLog("" & CStr(globActiveRecording.TotalPauseTimeSecs) & "")
                        globActiveRecording.DisableTimeElapsedDisplay = False
                    End If
                End If
            ElseIf m.Msg = &H8005 Then
                ' Retries are counted per stream index from LParam. The first two failures restart
                ' that stream, and the third stops the recording with reason 6.
                globActiveRecording.StreamStartRetryCount(m.LParam.ToInt32()) += 1
                subLog("" & CStr(m.LParam.ToInt32()) & "" & CStr(globActiveRecording.StreamStartRetryCount(m.LParam.ToInt32())))
                If globActiveRecording.StreamStartRetryCount(m.LParam.ToInt32()) = 3 Then
                    StopRecording(6, False, "")
                Else
                    Dim strResult As String = RestartStream(m.LParam.ToInt32())
                End If
            ElseIf m.Msg = &H8006 Then
                subLog("")
                globActiveRecording.BroadcastFailed = True
            Else
                ' The last-call time is updated on every non-custom message, so the audio-device
                ' comparison runs only after more than 10 seconds without such a message. The
                ' devices are refreshed only when the default and selected devices differ.
                If DateTime.Now.Subtract(globDTLastLocallyCalledWNDProc).TotalSeconds > 10 Then
                    If fnGetDefaultAudioDeviceId() <> fnGetSelectedAudioDeviceId() Then
                        subLog("" & fnGetSelectedAudioDeviceId() & "" & fnGetDefaultAudioDeviceId() & "")
                        subStatus("")
                        RefreshDevices(Nothing, Nothing)
                    End If
                End If
                globDTLastLocallyCalledWNDProc = DateTime.Now
            End If
            MyBase.WndProc(m)
        Catch ex As Exception
            ' Only the first ten exceptions are logged; later ones are swallowed silently.
            If globBoolWndProcErrorLogCount < 10 Then
                globBoolWndProcErrorLogCount += 1
                subLogErr(ex, "")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts a raw channel level into a bar width on pnlVUMeter, relative to that channel's
    ''' highest level seen so far.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub UpdateVuMeter(intLevel As Integer, blnLeft As Boolean)
        Try
            If globActiveRecording.DisableVUMeter Then
                Exit Sub
            End If
            Dim picBar As PictureBox = picVULeft
            Dim picPeak As PictureBox = picVULeftPeak
            Dim intMax As Integer = VUMeter.LeftMax
            Dim intLast As Integer = VUMeter.LeftLast
            If Not blnLeft Then
                picBar = picVURight
                picPeak = picVURightPeak
                intMax = VUMeter.RightMax
                intLast = VUMeter.RightLast
            End If
            picPeak.Visible = True
            If intLast > 0 Then
                If intLevel > intMax / 2 Then
                    If intLevel < intLast / 2 Then
                        intLevel = CInt(intLast / 2)
                    End If
                End If
            End If
            Dim intWidthPc As Integer = 0
            ' The level is first scaled by 100 divided by the gain slider value, then taken as a
            ' percentage of the channel max, clamped to 0 through 100, and converted to pixels.
            ' For example, level 50 at gain 100 with max 200 gives 25%, which is 100 px on a 400
            ' px panel. At gain 50 the same level gives 50%, or 200 px. A gain of 0 leaves the
            ' width at 0.
            If intLevel > 0 Then
                If trkVUGain.Value > 0 Then
                    intLevel = CInt(100 * (intLevel / trkVUGain.Value))
                    intWidthPc = CInt(intLevel / intMax * 100)
                End If
            End If
            If intWidthPc < 0 Then
                intWidthPc = 0
            End If
            If intWidthPc > 100 Then
                intWidthPc = 100
            End If
            intWidthPc = CInt(pnlVUMeter.Width / 100 * intWidthPc)
            picBar.Width = intWidthPc
            ' The peak marker is hidden whenever the bar has no visible width.
            If picBar.Width < 1 Then
                picPeak.Visible = False
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first non-empty result from the primary builder, then the secondary builder,
    ''' then the diagnostics report. All three receive a log path built from the log folder and the
    ''' current UTC time. Any exception is logged, and whatever result was reached so far is
    ''' returned.
    ''' </summary>
    Private Function BuildStatusMessage(intStreamIdx As Integer, Optional blnPaused As Boolean = False) As String
        Dim strResult As String = ""
        Try
            Dim strFolder As String = fnGetLogFolder()
            Dim strSubFolder As String = ""
            Dim strPrefix As String = ""
            Dim strLogFnP As String
            strLogFnP = funcCombinePath(strFolder, strSubFolder, strPrefix, DateTime.UtcNow.ToString("") & "", "", "", "")
            strResult = TryBuildPrimaryMessage(intStreamIdx, blnPaused, strLogFnP)
            If strResult <> "" Then
                Exit Try
            End If
            strResult = CStr(TryBuildSecondaryMessage(intStreamIdx, blnPaused, strLogFnP))
            If strResult <> "" Then
                Exit Try
            End If
            strResult = BuildDiagnosticsReport(intStreamIdx, blnPaused, strLogFnP)
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' The settings text comes from the settings file when it exists and can be read, otherwise
    ''' from fnDefaultEncoderSettings. Read errors are swallowed so that the defaults are used. The
    ''' text is then filled with runtime values such as the window handles, the process id, the
    ''' startup path, the audio options and the encoder quality, and saved to the temp folder and to
    ''' the log path.
    ''' </summary>
    Private Function BuildDiagnosticsReport(intStreamIdx As Integer, blnPaused As Boolean, strLogFnP As String) As String
        Dim strResult As String = ""
        Dim strSettings As String
        Dim intPreviewHandle As Integer
        Dim blnPreview, blnHasAudio As Boolean
        Dim intMenuValue As Integer
        Dim intFormHandle As Integer
        Try
            strSettings = ""
            Try
                If File.Exists(funcCombinePath(fnGetSettingsFolder(), "", "", "", "", "", "")) Then
                    subLog("")
                    strSettings = My.Computer.FileSystem.ReadAllText(funcCombinePath(fnGetSettingsFolder(), "", "", "", "", "", ""), System.Text.Encoding.UTF8)
                End If
            Catch ex As Exception
            End Try
            If strSettings = "" Then
                strSettings = fnDefaultEncoderSettings()
            End If
            intPreviewHandle = vp1.PreviewHandle
            ' Stream index 1 uses vp2's preview; every other index uses vp1's.
            If intStreamIdx = 1 Then
                intPreviewHandle = vp2.PreviewHandle
            End If
            blnPreview = globActiveRecording.IsPreview
            blnHasAudio = False
            ' When paused, the vpPaused preview is used instead. Preview is turned on only when
            ' not live broadcasting, and audio is always off.
            If blnPaused Then
                intPreviewHandle = vpPaused.PreviewHandle
                blnPreview = (chkLiveBroadcast.Checked = False)
                blnHasAudio = False
            Else
                blnHasAudio = globActiveRecording.HasAudio(intStreamIdx)
            End If
            intFormHandle = Me.Handle.ToInt32()
            strSettings = Replace(strSettings, "", intFormHandle.ToString())
            strSettings = Replace(strSettings, "", intPreviewHandle.ToString())
            strSettings = Replace(strSettings, "", CStr(Process.GetCurrentProcess().Id))
            strSettings = Replace(strSettings, "", Application.StartupPath)
            strSettings = Replace(strSettings, "", CStr(IIf(blnPreview, 1, 0)))
            strSettings = Replace(strSettings, "", CStr(IIf(blnHasAudio = True, 1, 0)))
            strSettings = Replace(strSettings, "", intStreamIdx.ToString())
            strSettings = Replace(strSettings, "", CStr(IIf(globActiveRecording.AudioOnMic, 1, 0)))
            strSettings = Replace(strSettings, "", cboAudioDevice.Text)
            strSettings = Replace(strSettings, "", CStr(IIf(chkAudioMonitor.Checked, 1, 0)))
            strSettings = Replace(strSettings, "", CStr(IIf(chkAudioBoost.Checked, 1, 0)))
            If Not blnIsDeveloperMode() OrElse Not globBoolShowOBSWindows Then
                strSettings = Replace(strSettings, "", "")
            Else
                strSettings = Replace(strSettings, "", "")
            End If
            intMenuValue = 0
            If mnuEncoderQuality.DropDownItems.Count > 0 Then
                ' The last checked menu item with a numeric Tag sets the quality value. If no item
                ' qualifies, the value stays 0.
                For Each mnuItem As ToolStripMenuItem In mnuEncoderQuality.DropDownItems
                    If mnuItem.Checked Then
                        If IsNumeric(mnuItem.Tag.ToString()) Then
                            intMenuValue = CInt(mnuItem.Tag)
                        End If
                    End If
                Next
            End If
            strSettings = Replace(strSettings, "", intMenuValue.ToString())
            ' The temp-file save result becomes the return value. A failure writing the log copy
            ' is ignored and does not change it.
            strResult = funcSaveTextFile(funcCombinePath(fnGetTempFolder(), "", "", "", "", "", ""), strSettings, System.Text.Encoding.UTF8, False)
            Try
                Dim strLogResult As String = funcSaveTextFile(strLogFnP, strSettings, System.Text.Encoding.UTF8, False)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' An exception's message becomes the result, so it is returned and logged with the
            ' prefix like any other non-empty result.
            strResult = ex.Message
            subLogErr(ex, "")
        End Try
        If strResult <> "" Then
            strResult = "" & strResult
            subLog(strResult)
        End If
        Return strResult
    End Function
End Class
