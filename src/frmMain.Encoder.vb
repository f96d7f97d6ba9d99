Option Compare Text

Partial Public Class frmMain
    Inherits Form

#Region "Encoder"

    Private Const ptNone As IO.FileShare = IO.FileShare.None
    Friend globLstEncodeProcess As New List(Of Process)

    ''' <summary>
    ''' Starts the encoder of a profile (stream 0 or 1); while paused, stream 0 carries the paused
    ''' picture. "" when it runs, else the error.
    ''' </summary>
    Private Function StartProfileEncoder(ByVal intProfile As Integer) As String
        Return StartEncoding(globActiveRecording.FnP(intProfile), globActiveRecording.IsPreview OrElse globActiveRecording.IsPaused, intProfile)
    End Function

    ''' <summary>
    ''' Starts ffmpeg on the encoder settings for one stream, writing strFnP, or nothing for a preview,
    ''' in place of the stream's earlier encoder. The encoder's window messages cannot reach the form
    ''' here, so the start it would confirm is taken as confirmed once the process runs.
    ''' </summary>
    Private Function StartEncoding(ByVal strFnP As String, ByVal blnPreview As Boolean, Optional ByVal intStream As Integer = 0) As String
        Try
            If globActiveRecording.EncodeProcess(intStream) IsNot Nothing Then EndEncoderProcess(globActiveRecording.EncodeProcess(intStream))
            Dim arrSettings As String() = Split(fnDefaultEncoderSettings(), vbCrLf)
            Dim blnAudio As Boolean = globActiveRecording.HasAudio(intStream) AndAlso Not globActiveRecording.IsPaused
            Dim strArgs As String = "-hide_banner -nostats -loglevel " & If(blnAudio, "info ", "error ") & If(globActiveRecording.HasVideo OrElse Not blnAudio, arrSettings(0) & " ", "") & If(blnAudio, arrSettings(1) & " ", "") & arrSettings(2) & " -b:v " & globActiveRecording.VideoBitrate(intStream) & "k "
            If blnAudio Then strArgs &= "-af asetnsamples=n=4800,astats=metadata=1:reset=1,ametadata=mode=print:key=lavfi.astats.Overall.RMS_level "
            If blnPreview Then
                strArgs &= "-f null -"
            Else
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strFnP))
                strArgs &= "-y """ & strFnP & """"
            End If
            subLog("Encoder " & intStream & ": " & FileNames.FfmpegPath & " " & strArgs)
            Dim objProcess As Process = Process.Start(New ProcessStartInfo(FileNames.FfmpegPath, strArgs) With {.UseShellExecute = False, .CreateNoWindow = True, .RedirectStandardInput = True, .RedirectStandardError = blnAudio})
            If blnAudio Then
                AddHandler objProcess.ErrorDataReceived, AddressOf OnEncoderLevel
                objProcess.BeginErrorReadLine()
            End If
            globLstEncodeProcess.Add(objProcess)
            globActiveRecording.EncodeProcess(intStream) = objProcess
            If Not globActiveRecording.HasBeenPaused Then globActiveRecording.EncoderHasConfirmedStreamStartTime = True
            globActiveRecording.NextStreamOKToStart = True
            Return ""
        Catch ex As Exception
            subLogErr(ex, "")
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' The audio level the encoder logs (RMS in dB), handed to WndProc as the encoder's VU meter
    ''' messages (&H8002, left and right), which cannot reach the form from another process here.
    ''' </summary>
    Private Sub OnEncoderLevel(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        Dim dblDb As Double
        If e.Data Is Nothing OrElse Not e.Data.Contains("RMS_level=") OrElse Not Double.TryParse(e.Data.Substring(e.Data.LastIndexOf("="c) + 1), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dblDb) Then Exit Sub
        Dim intLevel As Integer = CInt(32767 * Math.Pow(10, dblDb / 20))
        Try
            BeginInvoke(New Action(Sub()
                                       For intChannel As Integer = 0 To 1
                                           WndProc(Message.Create(Handle, &H8002, New IntPtr(intChannel), New IntPtr(intLevel)))
                                       Next
                                   End Sub))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Ends every encoder the form started, each finishing its file first.</summary>
    Friend Sub EndEncoderProcesses()
        For Each objProcess As Process In globLstEncodeProcess.ToArray()
            EndEncoderProcess(objProcess)
        Next
    End Sub

    ''' <summary>Asks the encoder to finish its file ("q" on its input); one not ended within 10 seconds is stopped.</summary>
    Private Sub EndEncoderProcess(ByVal objProcess As Process)
        Try
            globLstEncodeProcess.Remove(objProcess)
            If Not objProcess.HasExited Then
                objProcess.StandardInput.Write("q")
                objProcess.StandardInput.Flush()
                If Not objProcess.WaitForExit(10000) Then objProcess.Kill()
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>Starts a stream again, on its next part, after its encoder failed.</summary>
    Private Function RestartStream(ByVal intStream As Integer) As String
        globActiveRecording.PartNo(intStream) += 1
        Return StartProfileEncoder(intStream)
    End Function

    ''' <summary>
    ''' Pauses or resumes the recording. A pause ends the parts being written and shows the paused
    ''' picture; a resume starts each stream on its next part.
    ''' </summary>
    Private Sub TogglePause(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Record_PauseResume.Click
        Try
            If globActiveRecording Is Nothing OrElse globActiveRecording.IsPreview OrElse globBoolInSubRecordStop Then Exit Sub
            EndEncoderProcesses()
            If Not globActiveRecording.IsPaused Then
                globActiveRecording.IsPaused = True
                globActiveRecording.HasBeenPaused = True
                globActiveRecording.DisableTimeElapsedDisplay = True
                globActiveRecording.LastPausedAt = DateTime.UtcNow
                panPreviewVideoPaused0.Visible = True
                StartProfileEncoder(0)
            Else
                globActiveRecording.TotalPauseTimeSecs += DateTime.UtcNow.Subtract(globActiveRecording.LastPausedAt).TotalSeconds
                globActiveRecording.IsPaused = False
                globActiveRecording.DisableTimeElapsedDisplay = False
                panPreviewVideoPaused0.Visible = False
                ' The new parts get the same start-up grace as the first ones.
                globDtTmrEncodingEnabled = DateTime.Now
                For intStream As Integer = 0 To If(globActiveRecording.IsDualEncode, 1, 0)
                    globActiveRecording.PartNo(intStream) += 1
                    Dim strError As String = StartProfileEncoder(intStream)
                    If strError <> "" Then ShowMessageBox(strError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
                Next
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>Takes each stream's video bitrate from its preset combo where that holds a number.</summary>
    Private Sub ApplyRecordingSettings()
        If Val(cb_VideoSource1_Preset_Bitrate.Text) > 0 Then globActiveRecording.VideoBitrate(0) = CInt(Val(cb_VideoSource1_Preset_Bitrate.Text))
        If Val(cb_VideoSource2_Preset_Bitrate.Text) > 0 Then globActiveRecording.VideoBitrate(1) = CInt(Val(cb_VideoSource2_Preset_Bitrate.Text))
    End Sub

    ''' <summary>Clears the time displays, and leaves the VU meter off when no stream carries audio.</summary>
    Private Sub PrepareRecordingControls()
        lblEncodingTimeElapsed.Text = funcSecondsToFormattedTime(0)
        lblTmp.Text = ""
        globActiveRecording.DisableVUMeter = Not (globActiveRecording.HasAudio(0) OrElse globActiveRecording.HasAudio(1))
    End Sub

    ''' <summary>The folder of unfinished files must exist; "" or why it cannot be made.</summary>
    Private Function TryBuildPrimaryMessage(ByVal intStreamIdx As Integer, ByVal blnPaused As Boolean, ByVal strLogFnP As String) As String
        Try
            IO.Directory.CreateDirectory(FileNames.IncompleteFilesFolder)
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>The encoder program must be there, at its path or on the PATH; "" or the message.</summary>
    Private Function TryBuildSecondaryMessage(ByVal intStreamIdx As Integer, ByVal blnPaused As Boolean, ByVal strLogFnP As String) As String
        Dim strExe As String = FileNames.FfmpegPath
        If IO.File.Exists(strExe) OrElse Environment.GetEnvironmentVariable("PATH").Split(IO.Path.PathSeparator).Any(Function(strDir) IO.File.Exists(IO.Path.Combine(strDir, strExe)) OrElse IO.File.Exists(IO.Path.Combine(strDir, strExe & ".exe"))) Then Return ""
        Return "The encoder was not found: " & strExe
    End Function

    ''' <summary>
    ''' The encoder's default settings, a line each: the video input, the audio input and the encoding.
    ''' ffmpeg's test picture and tone stand in for the capture devices.
    ''' </summary>
    Private Function fnDefaultEncoderSettings() As String
        Return "-re -f lavfi -i testsrc=size=1280x720:rate=25" & vbCrLf & "-re -f lavfi -i sine=frequency=440:beep_factor=4:sample_rate=48000" & vbCrLf & "-c:v libx264 -preset ultrafast -pix_fmt yuv420p -c:a aac"
    End Function

    Private Function fnGetLogFolder() As String
        Return funcCombinePath(funcLogFileFnP2(), "Logs")
    End Function

    Private Function fnGetSettingsFolder() As String
        Return Prop.OBSSettingsPath
    End Function

    ''' <summary>Where the encoder settings of a start are written: a file named after the program in the temp folder.</summary>
    Private Function fnGetTempFolder() As String
        Return funcCombinePath(IO.Path.GetTempPath(), Application.ProductName & ".encoder")
    End Function

    Private Function fnGetDefaultAudioDeviceId() As String
        Try
            Return New CoreAudioApi.MMDeviceEnumerator().GetDefaultAudioEndpoint(CoreAudioApi.EDataFlow.eCapture, CoreAudioApi.ERole.eMultimedia).ID
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Function fnGetSelectedAudioDeviceId() As String
        Return CStr(funcGetComboboxSelectedValue(cboAudioDevice, ""))
    End Function

    Private Sub RefreshDevices(ByVal sender As Object, ByVal e As EventArgs)
        RefreshVideoDevices()
        BuildDeviceList()
    End Sub

    Private Function blnIsDeveloperMode() As Boolean
        Return Debugger.IsAttached
    End Function

#End Region

End Class
