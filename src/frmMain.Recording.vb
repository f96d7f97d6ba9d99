' Starts a recording session from the main form and reports its progress. BeginRecordingSession
' waits for any running stop routine, validates the settings, puts a new clsActiveRecording into
' the shared globActiveRecording and hands over to ProcessRecordingStream. That method first calls
' RunEncodeAttempt, which clears leftover encoder processes, messages matching desktop windows,
' polls IsEncodeDataReady and moves files out of a settings subfolder. It then checks the proxy
' for live broadcasts, derives audio, video and PTZ settings from the form, and starts each
' profile's encoder in turn, gating each stream on NextStreamOKToStart. SetOutputFile writes the
' status text to the label and the schedule log and switches the cursor. Option Compare Text makes
' every = and <> string comparison here case-insensitive, including the BaseFileName checks.
Option Compare Text

Imports App.Instances

Partial Public Class frmMain
    Inherits Form

#Region "Global Variables"

#End Region

#Region "Recording Functions"

    ''' <summary>
    ''' Each early return restores the default cursor on both the form and WebView21, because the
    ''' wait cursor set below would otherwise stay in place.
    ''' </summary>
    Private Sub BeginRecordingSession()

        Try

            Cursor = Cursors.WaitCursor
            ' WebView21 has its own cursor, so it is set to match the form's cursor.
            WebView21.Cursor = Cursor

            'Record time we start
            Dim dtStart As DateTime = DateTime.Now
            Dim strError As String

            'If the stop routine is still running then wait for it
            If globBoolInSubRecordStop Then

                subLog(StringResolver.drc(62430))

                ' Running encoder processes are killed before polling, because this wait only ends
                ' when globBoolInSubRecordStop is cleared or the timeout below is reached.
                If EncoderProcessChecker.IsRunning() Then
                    EncoderProcessKiller.KillAll()
                End If

                ' Application.DoEvents keeps the form processing messages while this loop polls
                ' globBoolInSubRecordStop. The loop has no sleep, so it polls continuously until
                ' the flag clears.
                Do
                    Application.DoEvents()

                    ' The timeout is measured from dtStart. When it expires, a stack trace is
                    ' logged with its line breaks replaced, the cursor is restored and the session
                    ' is not started.
                    If DateTime.Now.Subtract(dtStart).TotalSeconds >= IntConstants.dqy(29976) Then
                        subLog(StringResolver.drc(62564) & LineBreakReplacer.Replace(New StackTrace(IntConstants.dqv(29984) <> 0).ToString(), StringResolver.drc(11814), IntConstants.dqv(29988) <> 0))
                        Cursor = Cursors.Default
                        WebView21.Cursor = Cursor
                        Return
                    End If

                Loop While globBoolInSubRecordStop

            End If

            'Get error string if errors
            strError = BuildValidationErrors()
            ' Any non-empty validation text is shown to the user and the method returns before a
            ' recording object is created or any button is changed.
            If strError <> "" Then
                Dim eventDialogResult As DialogResult = ShowMessageBox(strError, CType(IntConstants.dqv(29996), MessageBoxButtons), CType(IntConstants.dqv(30000), MessageBoxIcon), IntConstants.dqv(30004) <> 0)
                Cursor = Cursors.Default
                WebView21.Cursor = Cursor
                Return
            End If

            ' These button states are applied before ProcessRecordingStream runs, so they are in
            ' place for the whole start sequence.
            btnStartRecording.Enabled = IntConstants.dqv(30008) <> 0
            btn_Record_PauseResume.Enabled = IntConstants.dqv(30012) <> 0

            subLog(StringResolver.drc(62700))
            ' The title is logged after some text is removed from it and the result is trimmed.
            subLog(Trim(StringResolver.drc(62725) & TextRemover.RemoveAll(txt_Details_Title.Text, StringResolver.drc(62760), IntConstants.dqv(30016))))

            ' The new object replaces any previous recording. ProcessRecordingStream reads it
            ' without a null check, so it must be assigned before that call.
            globActiveRecording = New clsActiveRecording()

            'Start recording
            If ProcessRecordingStream(IntConstants.dqv(30020)) Then
                ' The button texts are changed only when ProcessRecordingStream returns True. On
                ' False the buttons keep the states set above.
                btn_Record_PauseResume.Text = StringResolver.drc(26456)
                btnStartRecording.Enabled = IntConstants.dqv(30024) <> 0
                btnStartRecording.Text = StringResolver.drc(62785)
            End If

        Catch eX As Exception
            ' An exception is logged and the start is abandoned at that point.
            subLogErr(eX, "")
        End Try

    End Sub

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over this handler, whose body is empty.
    ''' </summary>
    <DebuggerStepThrough>
    Private Sub HandleFormEvent(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Runs in three separate Try blocks, so an early Exit Try or an exception in the first block
    ''' still lets the failure-reason check and the file move run. intCaller appears only in the log
    ''' lines and the dialog text. boolResult starts from a constant and is reassigned only where a
    ''' dialog is shown.
    ''' </summary>
    Private Function RunEncodeAttempt(intCaller As Integer) As Boolean

        ' This sleep blocks the UI thread for its whole duration.
        Threading.Thread.Sleep(IntConstants.dqv(30028))

        Dim strRunId As String
        Dim boolResult As Boolean

        ' ToFileTime counts 100-nanosecond ticks, so the run id marks each attempt's log lines.
        ' For example, two attempts one second apart differ by 10,000,000.
        strRunId = CStr(DateTime.Now.ToFileTime())
        subLog(StringResolver.drc(62794) & strRunId)
        boolResult = IntConstants.dqv(30032) <> 0

        Dim boolReset As Boolean
        Dim intPass As Integer
        Dim intDeviceState As Integer
        Dim intOutValue As Integer

        Try

            subLog(StringResolver.drc(62827) & strRunId & StringResolver.drc(62848) & Process.GetProcessesByName(StringResolver.drc(6716)).Length.ToString() & StringResolver.drc(62865) & intCaller.ToString())

            ' Both encode timers are switched off first. This method later calls
            ' Application.DoEvents, and an enabled WinForms timer could tick inside that call.
            tmrEncode.Enabled = IntConstants.dqv(30064) <> 0
            tmrEncodeTest.Enabled = IntConstants.dqv(30068) <> 0
            EndEncoderProcesses()

            ' Exit Try jumps past the rest of this block to the second Try block, not out of the
            ' method.
            If Not IsEncodeDataReady() Then
                subLog(StringResolver.drc(62827) & strRunId & StringResolver.drc(62904))
                Exit Try
            End If

            ' When there is no recording object, the named processes are terminated. A further
            ' check only logs if the data still looks ready afterwards.
            If globActiveRecording Is Nothing Then
                subLog(StringResolver.drc(62827) & strRunId & StringResolver.drc(62941))
                subTerminateAllProcessesWithName(StringResolver.drc(6716))
                If IsEncodeDataReady() Then
                    subLog(StringResolver.drc(62827) & strRunId & StringResolver.drc(63050))
                End If
                Exit Try
            End If

            boolReset = IntConstants.dqv(30072) <> 0

            ' Enumerates the desktop's child windows that match the given string. For each window,
            ' the owning process is found and, if its name matches, a message is sent with a
            ' timeout.
            For Each intProfile As Integer In NativeMethods.FindChildWindows(NativeMethods.GetDesktopWindow(), StringResolver.drc(63139))

                intDeviceState = IntConstants.dqv(30076)
                ' intDeviceState is passed in to receive the owning process id, which
                ' Process.GetProcessById reads on the next line. The returned value is not used.
                Dim intStateResult As Integer = Utils.GetWindowThreadProcessId(intProfile, intDeviceState)

                If intDeviceState > IntConstants.dqv(30080) Then
                    ' If the process has already exited, GetProcessById throws. The Catch below
                    ' then logs the error and skips the rest of the first block.
                    If Process.GetProcessById(intDeviceState).ProcessName = StringResolver.drc(63152) Then
                        boolReset = IntConstants.dqv(30088) <> 0
                        intOutValue = IntConstants.dqv(30112)
                        ' SendMessageTimeout is used so that a window that does not respond cannot
                        ' hang the form indefinitely. The out value receives the reply.
                        Dim intResetResult As Integer = NativeMethods.SendMessageTimeout(intProfile, IntConstants.dqv(30092), IntConstants.dqv(30096), IntConstants.dqv(30100), IntConstants.dqv(30104), IntConstants.dqv(30108), intOutValue)
                    End If
                End If

            Next

            ' boolReset is changed only inside the matching branch above, so whether this wait
            ' happens depends on whether any window's process name matched.
            If boolReset Then
                subWait(IntConstants.dqy(30116))
            End If

            If Not IsEncodeDataReady() Then
                subLog(StringResolver.drc(62827) & strRunId & StringResolver.drc(63159))
                Exit Try
            End If

            ' After the For loop, intPass holds either the pass in which Exit For fired or one
            ' step past the end value if every pass ran. The log below reads it.
            intPass = IntConstants.dqv(30124)

            ' Each pass sends the message to every matching window, then polls readiness until the
            ' per-pass timeout.
            For intPass = IntConstants.dqv(30128) To IntConstants.dqv(30172) Step IntConstants.dqv(30168)

                For Each intProfileNumber As Integer In NativeMethods.FindChildWindows(NativeMethods.GetDesktopWindow(), StringResolver.drc(63194))
                    intOutValue = IntConstants.dqv(30152)
                    Dim intStartResult As Integer = NativeMethods.SendMessageTimeout(intProfileNumber, IntConstants.dqv(30132), IntConstants.dqv(30136), IntConstants.dqv(30140), IntConstants.dqv(30144), IntConstants.dqv(30148), intOutValue)
                    Application.DoEvents()
                Next

                Dim dtWaitStart As DateTime = DateTime.Now

                Do
                    ' In VB, Exit For inside this Do leaves both the Do and the enclosing For,
                    ' ending all passes as soon as the data is no longer ready.
                    If Not IsEncodeDataReady() Then Exit For

                    ' Exit Do ends only this pass's wait. The next pass sends the messages again
                    ' and restarts the timer.
                    If DateTime.Now.Subtract(dtWaitStart).TotalSeconds >= IntConstants.dqy(30156) Then
                        Exit Do
                    End If

                    Threading.Thread.Sleep(IntConstants.dqv(30164))
                    Application.DoEvents()
                Loop

            Next

            ' Data that is still ready after every pass is logged as a failure. The pass number is
            ' appended unless intPass equals the given constant.
            If Not IsEncodeDataReady() Then
                subLog(StringResolver.drc(62827) & strRunId & StringResolver.drc(63223) & If(intPass = IntConstants.dqv(30176), "", StringResolver.drc(63256) & intPass.ToString() & StringResolver.drc(63273)))
                Exit Try
            End If

            ' VB's / is floating-point division, so a window count of zero gives Infinity or NaN
            ' in the log text rather than an exception.
            subLog(StringResolver.drc(62827) & strRunId & StringResolver.drc(63288) & CStr(Process.GetProcessesByName(StringResolver.drc(6716)).Length / NativeMethods.FindChildWindows(NativeMethods.GetDesktopWindow(), StringResolver.drc(63194)).Count))
            subTerminateAllProcessesWithName(StringResolver.drc(6716))

            ' Reaching this point means the data was no longer ready. A dialog is shown and
            ' boolResult is changed only when authenticated, not in preview, and either not
            ' broadcasting live or also recording the meeting.
            If globBoolAuthenticatedOK Then
                If Not chkLiveBroadcast.Checked OrElse chkRecordMeeting.Checked Then
                    If Not globActiveRecording.IsPreview Then
                        Dim eventDialogResult As DialogResult = ShowMessageBox(StringResolver.drc(63345) & intCaller.ToString() & StringResolver.drc(63446), CType(IntConstants.dqv(30180), MessageBoxButtons), CType(IntConstants.dqv(30184), MessageBoxIcon), IntConstants.dqv(30188) <> 0)
                        boolResult = IntConstants.dqv(30192) <> 0
                    End If
                End If
            End If

        Catch eX As Exception
            subLogErr(eX, "")
        End Try

        Try

            ' Runs even when the first block exited early. A non-empty RecordingFailedReason is
            ' shown to the user and overrides boolResult.
            If globActiveRecording IsNot Nothing Then
                If globActiveRecording.RecordingFailedReason <> "" Then
                    Dim eventDialogResult As DialogResult = ShowMessageBox(StringResolver.drc(63509) & globActiveRecording.RecordingFailedReason, CType(IntConstants.dqv(30200), MessageBoxButtons), CType(IntConstants.dqv(30204), MessageBoxIcon), IntConstants.dqv(30208) <> 0)
                    boolResult = IntConstants.dqv(30212) <> 0
                End If
            End If

        Catch eX As Exception
            subLogErr(eX, "")
        End Try

        Try

            ' Empty strings fill the unused path parts that funcCombinePath takes.
            Dim strFolder As String = funcCombinePath(Prop.OBSSettingsPath, StringResolver.drc(63574), "", "", "", "", "")

            If IO.Directory.Exists(strFolder) Then
                ' Each file is moved on its own, and a failure on one file is swallowed so the
                ' remaining files are still moved.
                For Each strFile As String In IO.Directory.GetFiles(strFolder)
                    Try
                        FileIO.FileSystem.MoveFile(strFile, funcCombinePath(Prop.BaseMP4Path, StringResolver.drc(15307), StringResolver.drc(63583), IO.Path.GetFileName(strFile), "", "", ""))
                    Catch eX As Exception
                    End Try
                Next
            End If

        Catch eX As Exception
            subLogErr(eX, "")
        End Try

        ' The run id is logged again, so the start and end lines of one attempt can be paired.
        subLog(StringResolver.drc(63602) & strRunId)
        ' ProcessRecordingStream reads globBoolDECheck2 immediately after this method returns to
        ' decide whether to wait on globBoolDECheck1.
        globBoolDECheck2 = IntConstants.dqv(30224) <> 0

        Return boolResult

    End Function

    ''' <summary>
    ''' If the count of named processes is at or below the constant, the result is whether the count
    ''' of matching windows exceeds another constant. Otherwise, and on any exception, the result
    ''' comes from a constant.
    ''' </summary>
    Private Function IsEncodeDataReady() As Boolean

        Try

            If Process.GetProcessesByName(StringResolver.drc(6716)).Length <= IntConstants.dqv(30228) Then
                Return NativeMethods.FindChildWindows(NativeMethods.GetDesktopWindow(), StringResolver.drc(63194)).Count > IntConstants.dqv(30232)
            End If

            Return IntConstants.dqv(30236) <> 0

        Catch eX As Exception
            Return IntConstants.dqv(30240) <> 0
        End Try

    End Function

    ''' <summary>
    ''' Requires globActiveRecording to be set. boolResult keeps its default False on every Exit Try
    ''' path and is assigned only at the end of the Try block, so the caller gets True only when
    ''' every step completed.
    ''' </summary>
    Private Function ProcessRecordingStream(intCaller As Integer) As Boolean

        Dim boolResult As Boolean

        Try

            subLog(StringResolver.drc(63631) & If(globActiveRecording.IsPreview, StringResolver.drc(63646), "") & StringResolver.drc(63663) & intCaller.ToString())

            'Store current recording base name in case it changes
            Dim strBaseFileName As String = globActiveRecording.BaseFileName

            globBoolDECheck2 = IntConstants.dqv(30244) <> 0
            Dim boolEncodeOK As Boolean = RunEncodeAttempt(IntConstants.dqv(30248))

            Dim strProxyMessage As String
            Dim intCount, intStart, intEnd, intStep As Integer
            Dim dtWaitStart As DateTime

            ' When the flag is not set, leftover encoder processes are killed and the method polls
            ' with subWait until globBoolDECheck1 is set, the timeout expires, or the recording is
            ' superseded.
            If Not globBoolDECheck2 Then

                If EncoderProcessChecker.IsRunning() Then
                    EncoderProcessKiller.KillAll()
                End If

                subLog(StringResolver.drc(63690))
                dtWaitStart = DateTime.Now

                Do
                    ' The exit test sits at Loop Until, so at least one subWait always happens
                    ' before globBoolDECheck1 is checked.
                    subWait(IntConstants.dqy(30252))

                    ' The timeout only logs and leaves the loop. The start then continues as if
                    ' the check had passed.
                    If DateTime.Now.Subtract(dtWaitStart).TotalSeconds > IntConstants.dqy(30260) Then
                        subLog(StringResolver.drc(63737))
                        Exit Do
                    End If

                    If globActiveRecording.BaseFileName <> strBaseFileName OrElse globBoolClosing Then
                        subLog(StringResolver.drc(63820) & If(globActiveRecording.BaseFileName <> strBaseFileName, StringResolver.drc(63936), StringResolver.drc(63881)))
                        ' Exit Try here leaves the whole method with False, not just the loop.
                        Exit Try
                    End If

                Loop Until globBoolDECheck1

                subLog(StringResolver.drc(63997))

            End If

            ' Once the form handle no longer exists, no further controls are touched and False is
            ' returned.
            If Not IsHandleCreated Then
                Exit Try
            End If

            strProxyMessage = String.Empty

            ' The proxy is checked only for non-preview live broadcasts. On failure with meeting
            ' recording on, live broadcast is turned off and recording continues. Without meeting
            ' recording, the preview is stopped and the start is abandoned.
            If Not globActiveRecording.IsPreview Then
                If chkLiveBroadcast.Checked Then
                    If Not CheckProxyConnection(strProxyMessage) Then

                        If chkRecordMeeting.Checked Then

                            subLog(StringResolver.drc(64040) & strProxyMessage & StringResolver.drc(64109))

                            ' OrElse short-circuits, so no dialog appears while a schedule is
                            ' active. The broadcast is then dropped automatically.
                            If globBoolScheduleActive OrElse CInt(ShowMessageBox(StringResolver.drc(64150), CType(IntConstants.dqv(30276), MessageBoxButtons), CType(IntConstants.dqv(30280), MessageBoxIcon), IntConstants.dqv(30284) <> 0)) = IntConstants.dqv(30288) Then
                                chkLiveBroadcast.Checked = IntConstants.dqv(30312) <> 0
                            Else
                                StopPreview(IntConstants.dqv(30292))
                                Exit Try
                            End If

                        Else

                            subLog(StringResolver.drc(64422) & strProxyMessage & StringResolver.drc(64109))

                            ' Under a schedule, the failure goes to the schedule log instead of a
                            ' dialog. Both paths then stop the preview.
                            If globBoolScheduleActive Then
                                subScheduleLog(StringResolver.drc(64483))
                            Else
                                Dim eventDialogResult As DialogResult = ShowMessageBox(StringResolver.drc(64578), CType(IntConstants.dqv(30296), MessageBoxButtons), CType(IntConstants.dqv(30300), MessageBoxIcon), IntConstants.dqv(30304) <> 0)
                            End If

                            StopPreview(IntConstants.dqv(30308))
                            Exit Try

                        End If

                    End If
                End If
            End If

            VUMeter.Reset()
            UpdateVuMeter(VUMeter.LeftMax, IntConstants.dqv(30316) <> 0)

            ' These flags are copied from the form now, so later changes to the controls do not
            ' alter the running recording.
            globActiveRecording.IsDualEncode = mi_DualEncodeMode.Checked
            globActiveRecording.HasVideo = (If(rb_VideoSource1_NoVideo.Checked, 1, 0) = IntConstants.dqv(30320))
            globActiveRecording.BroadcastFailed = IntConstants.dqv(30324) <> 0
            ' Both HasAudio entries are set first, then possibly overridden by the device and
            ' network checks below.
            globActiveRecording.HasAudio(IntConstants.dqv(30328)) = IntConstants.dqv(30332) <> 0
            globActiveRecording.HasAudio(IntConstants.dqv(30336)) = IntConstants.dqv(30340) <> 0

            ' The third argument to String.Compare is ignoreCase. A selected value that differs
            ' from the default text means an audio device is chosen.
            If String.Compare(funcGetComboboxSelectedValue(cboAudioDevice, StringResolver.drc(58406)), StringResolver.drc(58406), IntConstants.dqv(30344) <> 0) <> 0 Then
                ' Without dual encode, or when audio is encoded on the first stream, one index is
                ' set; otherwise the other index is set.
                If Not globActiveRecording.IsDualEncode OrElse rb_AudioSource_EncodeOnVideoStream1.Checked Then
                    globActiveRecording.HasAudio(IntConstants.dqv(30348)) = IntConstants.dqv(30352) <> 0
                Else
                    globActiveRecording.HasAudio(IntConstants.dqv(30356)) = IntConstants.dqv(30360) <> 0
                End If
            End If

            ' A network source that captures its own audio sets both entries. Because of ElseIf,
            ' the second source is considered only when the first source does not capture audio.
            If rb_VideoSource1_UseNetwork.Checked AndAlso chk_VideoSource1_Network_Device_CaptureAudioIfAvailable.Checked Then
                globActiveRecording.HasAudio(IntConstants.dqv(30364)) = IntConstants.dqv(30368) <> 0
                globActiveRecording.HasAudio(IntConstants.dqv(30372)) = IntConstants.dqv(30376) <> 0
            ElseIf globActiveRecording.IsDualEncode AndAlso rb_VideoSource2_UseNetwork.Checked AndAlso chk_VideoSource2_Network_Device_CaptureAudioIfAvailable.Checked Then
                globActiveRecording.HasAudio(IntConstants.dqv(30380)) = IntConstants.dqv(30384) <> 0
                globActiveRecording.HasAudio(IntConstants.dqv(30388)) = IntConstants.dqv(30392) <> 0
            End If

            PrepareRecordingControls()

            ' Both PTZ panels are set here and then shown again only for profiles whose PTZ URL is
            ' found below.
            pnl_PTZ1.Visible = IntConstants.dqv(30396) <> 0
            pnl_PTZ2.Visible = IntConstants.dqv(30400) <> 0

            ' The upper bound is 1 only in dual encode, so profile 1 is considered only then.
            For intProfileIndex As Integer = IntConstants.dqv(30404) To If(globActiveRecording.IsDualEncode, 1, 0) Step IntConstants.dqv(30436)

                ' Profile 0 goes straight to extraction only when source 1 is a network device
                ' with PTZ checked. Every other case must pass the three checks below, which match
                ' only profile 1.
                If intProfileIndex <> 0 OrElse (Not rb_VideoSource1_UseNetwork.Checked OrElse Not chk_VideoSource1_Network_Device_PTZ.Checked) Then
                    If intProfileIndex <> IntConstants.dqv(30408) Then Continue For
                    If Not rb_VideoSource2_UseNetwork.Checked Then Continue For
                    If Not chk_VideoSource2_Network_Device_PTZ.Checked Then Continue For
                End If

                Dim strDisplayText As String = BuildDisplayText(intProfileIndex)
                ' The URL starts after the marker, or after the separator if one follows, and runs
                ' to the end marker or the end of the text. Example: marker at 5 with length 4
                ' gives start 9; with no separator and an end marker at 30, Substring(9, 21) is
                ' taken.
                Dim intPos As Integer = strDisplayText.IndexOf(StringResolver.drc(64740), StringComparison.Ordinal)

                If intPos > IntConstants.dqv(30412) Then

                    intPos = intPos + StringResolver.drc(64740).Length

                    Dim intSeparator As Integer = strDisplayText.IndexOf(StringResolver.drc(15801), intPos, StringComparison.Ordinal)
                    If intSeparator > IntConstants.dqv(30416) Then
                        intPos = intSeparator + IntConstants.dqv(30420)
                    End If

                    Dim intEndPos As Integer = strDisplayText.IndexOf(StringResolver.drc(7821), intPos, StringComparison.Ordinal)
                    If intEndPos = IntConstants.dqv(30424) Then
                        intEndPos = strDisplayText.Length
                    End If

                    ' PTZURL is indexed by profile, matching the panel chosen below.
                    globActiveRecording.PTZURL(intProfileIndex) = strDisplayText.Substring(intPos, intEndPos - intPos)

                    If intProfileIndex = 0 Then
                        pnl_PTZ1.Visible = IntConstants.dqv(30428) <> 0
                    Else
                        pnl_PTZ2.Visible = IntConstants.dqv(30432) <> 0
                    End If

                End If

            Next

            ApplyRecordingSettings()

            ' By default the range and step come from constants. Dual encode picks one of two
            ' other ranges depending on how globIntDualEncodeGlobalOffset compares with a
            ' constant.
            intCount = IntConstants.dqv(30440)
            intStart = IntConstants.dqv(30444)
            intEnd = IntConstants.dqv(30448)
            intStep = IntConstants.dqv(30452)

            If globActiveRecording.IsDualEncode Then
                If globIntDualEncodeGlobalOffset >= IntConstants.dqv(30456) Then
                    intEnd = IntConstants.dqv(30460)
                Else
                    intStart = IntConstants.dqv(30464)
                    intEnd = IntConstants.dqv(30468)
                    intStep = IntConstants.dqv(30472)
                End If
            End If

            For intProfile As Integer = intStart To intEnd Step intStep

                ' intCount counts started profiles and selects which iteration waits for the
                ' stream gate and which enables the timer.
                intCount = intCount + IntConstants.dqv(30476)

                Dim strStartError As String
                Dim strEncodeError As String

                If intCount = IntConstants.dqv(30480) Then

                    subLog(StringResolver.drc(64747))
                    Dim dtStreamWait As DateTime = DateTime.Now

                    ' The wait stops early and the start is abandoned when the recording is
                    ' superseded, the form is closing, or the recording is stopping.
                    Do While Not globActiveRecording.NextStreamOKToStart

                        Threading.Thread.Sleep(IntConstants.dqv(30484))
                        Application.DoEvents()

                        If DateTime.Now.Subtract(dtStreamWait).TotalSeconds >= IntConstants.dqy(30488) Then
                            Exit Do
                        End If

                        If globActiveRecording.BaseFileName <> strBaseFileName OrElse globBoolClosing Then
                            subLog(StringResolver.drc(64830) & If(globActiveRecording.BaseFileName <> strBaseFileName, StringResolver.drc(63936), StringResolver.drc(63881)))
                            Exit Try
                        End If

                        If globActiveRecording.Stopping Then
                            subLog(StringResolver.drc(64891))
                            Exit Try
                        End If

                    Loop

                    ' A timeout is not fatal: it is logged as an error and the next stream is
                    ' still started.
                    If Not globActiveRecording.NextStreamOKToStart Then
                        subLogErr(New Exception(StringResolver.drc(65004)), "")
                    Else
                        subLog(StringResolver.drc(65131))
                    End If

                    If globIntDualEncodeGlobalOffset <> 0 Then
                        ' Waits out the rest of the offset measured from when the gate wait began.
                        ' Example: an offset of 5 with 2.4 seconds elapsed gives CLng(2.6) = 3,
                        ' scaled by the constant factor. Preview recordings skip this wait.
                        If DateTime.Now.Subtract(dtStreamWait).TotalSeconds < CDbl(globIntDualEncodeGlobalOffset) AndAlso Not globActiveRecording.IsPreview Then
                            subWait(CLng(globIntDualEncodeGlobalOffset - DateTime.Now.Subtract(dtStreamWait).TotalSeconds) * IntConstants.dqy(30504))
                        End If
                    End If

                End If

                ' The gate is reset before each stream starts, so the next stream waits for it
                ' again.
                globActiveRecording.NextStreamOKToStart = IntConstants.dqv(30512) <> 0

                ' A non-empty message means this profile cannot start. Text containing the marker
                ' is shown as-is; any other text is logged and shown wrapped, with wording that
                ' depends on preview.
                strStartError = BuildStatusMessage(intProfile, IntConstants.dqv(30516) <> 0)

                If strStartError <> "" Then

                    If LCase(Trim(strStartError)).Contains(StringResolver.drc(65222)) Then
                        Dim eventDialogResult As DialogResult = ShowMessageBox(strStartError, CType(IntConstants.dqv(30524), MessageBoxButtons), CType(IntConstants.dqv(30528), MessageBoxIcon), IntConstants.dqv(30532) <> 0)
                    Else
                        subLogErr(New Exception(StringResolver.drc(65239) & strStartError), "")
                        Dim eventDialogResult As DialogResult = ShowMessageBox(StringResolver.drc(65322) & strStartError & StringResolver.drc(65431) & If(globActiveRecording.IsPreview, StringResolver.drc(65491), StringResolver.drc(65472)) & StringResolver.drc(7716), CType(IntConstants.dqv(30560), MessageBoxButtons), CType(IntConstants.dqv(30564), MessageBoxIcon), IntConstants.dqv(30568) <> 0)
                    End If

                    Exit Try

                End If

                ' StartProfileEncoder returns an empty string on success.
                strEncodeError = StartProfileEncoder(intProfile)

                ' This is checked after the encoder starts, because starting can take long enough
                ' for the recording to be superseded or the form to close.
                If globActiveRecording.BaseFileName <> strBaseFileName OrElse globBoolClosing Then
                    subLog(StringResolver.drc(65512) & If(globActiveRecording.BaseFileName <> strBaseFileName, StringResolver.drc(63936), StringResolver.drc(63881)))
                    Exit Try
                End If

                If strEncodeError <> "" Then

                    ' On the chosen iteration, RunEncodeAttempt runs again before the error is
                    ' shown and the start is abandoned.
                    If intCount = IntConstants.dqv(30584) Then
                        Dim boolRetry As Boolean = RunEncodeAttempt(IntConstants.dqv(30588))
                    End If

                    Dim eventDialogResult As DialogResult = ShowMessageBox(StringResolver.drc(65573) & strEncodeError & StringResolver.drc(65676), CType(IntConstants.dqv(30592), MessageBoxButtons), CType(IntConstants.dqv(30596), MessageBoxIcon), IntConstants.dqv(30600) <> 0)
                    Exit Try

                End If

                If Not globActiveRecording.IsPreview Then

                    If intCount = IntConstants.dqv(30604) Then
                        ' The status is set only if the label does not already start with the
                        ' given text, so an existing status is not overwritten.
                        If Not LCase(Trim(lbl_Record_Status.Text)).StartsWith(StringResolver.drc(65719)) Then
                            SetOutputFile(StringResolver.drc(65736))
                        End If
                    End If

                    ' The timer is enabled only when intCount equals the first constant without
                    ' dual encode, or the second constant with dual encode. Every other iteration
                    ' continues with the next profile.
                    If intCount <> IntConstants.dqv(30608) OrElse mi_DualEncodeMode.Checked Then
                        If Not (intCount = IntConstants.dqv(30612) And mi_DualEncodeMode.Checked) Then
                            Continue For
                        End If
                    End If

                    Dim dblBitrateFactor As Double = CInt(Fix(Math.Round(IntConstants.dqy(30616) / CInt(globActiveRecording.VideoBitrate(IntConstants.dqv(30624))))))
                    Dim dblDelay As Double = IntConstants.dqy(30628)

                    ' The enable time is recorded in globDtTmrEncodingEnabled together with
                    ' turning tmrEncode on.
                    globDtTmrEncodingEnabled = DateTime.Now
                    tmrEncode.Enabled = IntConstants.dqv(30636) <> 0

                End If

            Next

            ' A paused recording shows the paused panel. For live broadcasts it waits on the gate
            ' again, checks the status, and starts one more profile encoder before the status is
            ' set.
            If globActiveRecording.IsPaused Then

                panPreviewVideoPaused0.Visible = IntConstants.dqv(30648) <> 0

                If chkLiveBroadcast.Checked Then

                    Dim dtPauseWait As DateTime = DateTime.Now

                    Do While Not globActiveRecording.NextStreamOKToStart

                        Threading.Thread.Sleep(IntConstants.dqv(30652))
                        Application.DoEvents()

                        ' This timeout is logged as an error but does not abandon the start. The
                        ' status check below decides.
                        If DateTime.Now.Subtract(dtPauseWait).TotalSeconds >= IntConstants.dqy(30656) Then
                            subLogErr(New Exception(StringResolver.drc(65757)), "")
                            Exit Do
                        End If

                    Loop

                    Dim strStatus As String = BuildStatusMessage(IntConstants.dqv(30664), IntConstants.dqv(30668) <> 0)

                    If strStatus <> "" Then
                        subLogErr(New Exception(StringResolver.drc(65897) & strStatus), "")
                        Dim eventDialogResult As DialogResult = ShowMessageBox(StringResolver.drc(66014), CType(IntConstants.dqv(30676), MessageBoxButtons), CType(IntConstants.dqv(30680), MessageBoxIcon), IntConstants.dqv(30684) <> 0)
                        Exit Try
                    End If

                    If globActiveRecording.BaseFileName <> strBaseFileName OrElse globBoolClosing Then
                        subLog(StringResolver.drc(66200) & If(globActiveRecording.BaseFileName <> strBaseFileName, StringResolver.drc(63936), StringResolver.drc(63881)))
                        Exit Try
                    End If

                    Dim strEncodeStatus As String = StartProfileEncoder(IntConstants.dqv(30696))

                    If strEncodeStatus <> "" Then
                        ' As above, RunEncodeAttempt runs again before the error is shown and the
                        ' start is abandoned.
                        Dim boolRetry As Boolean = RunEncodeAttempt(IntConstants.dqv(30704))
                        Dim eventDialogResult As DialogResult = ShowMessageBox(StringResolver.drc(65573) & strEncodeStatus & StringResolver.drc(65676), CType(IntConstants.dqv(30708), MessageBoxButtons), CType(IntConstants.dqv(30712), MessageBoxIcon), IntConstants.dqv(30716) <> 0)
                        Exit Try
                    End If

                End If

                SetOutputFile(StringResolver.drc(778))

            End If

            If globBoolShowOBSWindows Then

                Dim intOffset As Integer = IntConstants.dqv(30720)
                subWait(IntConstants.dqy(30724))

                ' Matching windows are moved one by one, and intOffset grows by a constant each
                ' time, so the windows cascade horizontally. The third window gets base x plus
                ' twice the increment.
                For Each intWindow As Integer In NativeMethods.FindChildWindows(NativeMethods.GetDesktopWindow(), StringResolver.drc(63194))
                    subLog(StringResolver.drc(66261) & intWindow.ToString())
                    Dim intMoveResult As Integer = NativeMethods.MoveWindow(intWindow, IntConstants.dqv(30732) + intOffset, IntConstants.dqv(30736), IntConstants.dqv(30740), IntConstants.dqv(30744), IntConstants.dqv(30748))
                    Application.DoEvents()
                    intOffset = intOffset + IntConstants.dqv(30752)
                Next

            End If

            boolResult = IntConstants.dqv(30756) <> 0

        Catch eX As Exception
            ' An exception is logged and its message is shown. The method then returns the default
            ' False.
            subLogErr(eX, "")
            Dim eventDialogResult As DialogResult = ShowMessageBox(StringResolver.drc(66316) & eX.Message, CType(IntConstants.dqv(30760), MessageBoxButtons), CType(IntConstants.dqv(30764), MessageBoxIcon), IntConstants.dqv(30768) <> 0)
        End Try

        Return boolResult

    End Function

    ''' <summary>
    ''' Logs the status unless it matches the suppression pattern, replaces one particular status
    ''' with a message specific to audio or video, and then updates the label, the schedule log and
    ''' the cursor.
    ''' </summary>
    Private Sub SetOutputFile(strStatus As String)

        Try

            ' Logging is skipped only when the status contains one of the first two texts and also
            ' the third.
            If Not ((strStatus.Contains(StringResolver.drc(65472)) OrElse strStatus.Contains(StringResolver.drc(66462))) AndAlso strStatus.Contains(StringResolver.drc(7708))) Then
                subLog(StringResolver.drc(66487) & StringReplacer.Replace(StringReplacer.Replace(strStatus, StringResolver.drc(11814), StringResolver.drc(1509)), StringResolver.drc(66506), StringResolver.drc(1509)))
            End If

            ' The status is trimmed, lowered and compared to the special text, which is replaced
            ' by one of the messages below.
            If LCase(Trim(strStatus)) = StringResolver.drc(65491) Then

                pnlVUMeter.Visible = IntConstants.dqv(30776) <> 0

                ' boolHasVideo is True when the no-video option is checked, so the first two
                ' branches cover the no-video case and the last covers recordings with video.
                Dim boolHasVideo As Boolean = rb_VideoSource1_NoVideo.Checked

                If boolHasVideo AndAlso cboAudioDevice.SelectedIndex = 0 Then
                    strStatus = StringResolver.drc(66511)
                ElseIf boolHasVideo Then
                    pnlVUMeter.Visible = IntConstants.dqv(30780) <> 0
                    strStatus = StringResolver.drc(66614)
                ElseIf cboAudioDevice.SelectedItem IsNot Nothing Then
                    ' With video, the first audio item selected, and no network source supplying
                    ' audio, the status becomes a specific message. In every other case the status
                    ' text is kept.
                    If cboAudioDevice.SelectedIndex = 0 AndAlso globActiveRecording IsNot Nothing Then
                        If Not rb_VideoSource1_UseNetwork.Checked OrElse Not chk_VideoSource1_Network_Device_CaptureAudioIfAvailable.Checked Then
                            If Not globActiveRecording.IsDualEncode OrElse (Not rb_VideoSource2_UseNetwork.Checked OrElse Not chk_VideoSource2_Network_Device_CaptureAudioIfAvailable.Checked) Then
                                strStatus = StringResolver.drc(66713)
                            End If
                        End If
                    End If
                End If

            End If

            lbl_Record_Status.Text = strStatus
            ' Refresh repaints the label immediately, because callers may keep the UI thread busy
            ' in wait loops.
            lbl_Record_Status.Refresh()

            If globBoolScheduleActive Then
                subScheduleLog(strStatus)
            End If

            ' The cursor changes only for these status prefixes or the exact text below, and only
            ' when it differs from the current cursor, which avoids needless repaints. Any other
            ' status leaves the cursor unchanged.
            If LCase(Trim(strStatus)).StartsWith(StringResolver.drc(65472)) OrElse LCase(Trim(strStatus)).StartsWith(StringResolver.drc(66462)) Then
                If Cursor IsNot Cursors.Default Then
                    Cursor = Cursors.Default
                    WebView21.Cursor = Cursors.Default
                    Refresh()
                End If
            ElseIf LCase(Trim(strStatus)) = StringResolver.drc(66812) Then
                If Cursor IsNot Cursors.AppStarting Then
                    Cursor = Cursors.AppStarting
                    WebView21.Cursor = Cursors.AppStarting
                    Refresh()
                End If
            End If

        Catch eX As Exception
            subLogErr(eX, "")
        End Try

    End Sub

#End Region

End Class
