' Finishes a recording after it stops, and also checks the recording form, adjusts the additions
' combo and shows messages and status text. RunEncodeJob joins the recorded part files into one
' PostFlatten file per source with ffmpeg, pads missing video or audio, checks the result with
' ffprobe, queues it for publishing and then removes the parts. It calls RunFfmpeg for each
' external-tool step and CopyToPublishingQueue for the publishing copy, and reports progress
' through subStatus and subLog. State is shared through global fields such as globActiveRecording,
' whose IsDualEncode flag decides whether a second "_B" source is processed alongside the first.
' Option Compare Text makes the string = comparisons here case-insensitive, including the Tag
' checks and the ffprobe path test.
Option Compare Text

Imports System.IO
Imports BusylightSDK
Imports VB = Microsoft.VisualBasic

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an empty string when every required value is present, otherwise one CRLF-ended line
    ''' per problem. Because the Catch returns the exception message, callers can treat any
    ''' non-empty result as a failure.
    ''' </summary>
    Private Function BuildValidationErrors() As String
        'Checks that the user has filled in the required controls on the grpRecordingParameters panel.
        Dim returnString As String = ""
        Try
            ' Tag is compared case-insensitively under Option Compare Text, so "required" also
            ' matches, and text made only of whitespace counts as empty.
            If txtChannel.Tag = "Required" Then
                If txtChannel.Text.Trim = "" Then
                    returnString = returnString & "Please enter a value for: " & lblChannel.Text & vbCrLf
                End If
            End If
            If txtFbStreamKey1.Tag = "Required" Then
                If txtFbStreamKey1.Text.Trim = "" Then
                    returnString = returnString & "Please enter a value for: " & lblAccount1StreamKey.Text & vbCrLf
                End If
            End If
            ' Snapshot of the messages from the two fixed fields, so the check after the loop can
            ' tell whether the loop added anything and only then append the tab note.
            Dim tempReturnString As String = returnString
            ' Pairing depends on the order of the group's Controls collection: each required
            ' lblParam label is matched with the control directly after it. Reordering controls in
            ' the designer therefore changes which value is checked, and a required label that is
            ' last in the collection is skipped.
            For iCount As Integer = 0 To grpRecordingParameters.Controls.Count - 1
                Dim ctlCont As Control = grpRecordingParameters.Controls.Item(iCount)
                If TypeOf ctlCont Is Label Then
                    If TryCast(ctlCont, Label).Name.StartsWith("lblParam") Then
                        If TryCast(ctlCont, Label).Tag = "Required" Then
                            If iCount < grpRecordingParameters.Controls.Count - 1 Then
                                Dim valueControl As Control = grpRecordingParameters.Controls.Item(iCount + 1)
                                If TypeOf valueControl Is TextBox Then
                                    If DirectCast(valueControl, TextBox).Text.Trim = "" Then
                                        returnString = returnString & "A value is required for: " & TryCast(ctlCont, Label).Text & vbCrLf
                                        ' Continue For moves straight to the next control, so one
                                        ' label yields at most one message.
                                        Continue For
                                    End If
                                End If
                                If TypeOf valueControl Is ComboBox Then
                                    ' A combo with nothing selected and a combo whose selected
                                    ' item has the value "-1" both count as missing.
                                    If DirectCast(valueControl, ComboBox).SelectedItem Is Nothing OrElse
                                        Utilities.GetComboValue(DirectCast(valueControl, ComboBox), "") = "-1" Then
                                        returnString = returnString & "Please select an option for: " & TryCast(ctlCont, Label).Text & vbCrLf
                                        Continue For
                                    End If
                                End If
                                If TypeOf valueControl Is FlowLayoutPanel Then
                                    'We expect three radio buttons and a checkbox in this flowlayoutpanel
                                    Dim lastCheckState As Boolean = False
                                    Dim lastRadioOptionSelected As Boolean = False
                                    ' The scan stops at the first checked radio button or check
                                    ' box, and any single checked child satisfies the requirement.
                                    For Each rdoCont As Control In valueControl.Controls
                                        If TypeOf rdoCont Is CheckBox Then
                                            If TryCast(rdoCont, CheckBox).Checked Then
                                                lastRadioOptionSelected = True
                                                Exit For
                                            End If
                                        End If
                                        If TypeOf rdoCont Is RadioButton Then
                                            If TryCast(rdoCont, RadioButton).Checked Then
                                                lastCheckState = True
                                                lastRadioOptionSelected = True
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    ' A panel with no checked child adds one message naming the
                                    ' label.
                                    If Not lastRadioOptionSelected Then
                                        If lastCheckState Then
                                            returnString = returnString & "Please select an option for: " & TryCast(ctlCont, Label).Text & vbCrLf
                                        Else
                                            returnString = returnString & "Please choose 'Yes', 'No' or 'Default' for: " & TryCast(ctlCont, Label).Text & vbCrLf
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Example: a blank channel and a blank required text parameter give two lines plus the
            ' tab note. A blank channel alone gives one line and no note, because returnString
            ' still equals the snapshot.
            If returnString <> "" Then
                Dim pendingString As String = ""
                If returnString <> tempReturnString Then
                    pendingString = "These settings are on the Recording Parameters tab."
                End If
                returnString = returnString & pendingString
            End If
        Catch ex As Exception
            returnString = ex.Message
            subLogErr(ex, "")
        End Try
        Return returnString
    End Function

    ''' <summary>
    ''' Event handler that rebuilds cboAllowedAdditions to match the restriction of the chosen add
    ''' permission, with item value "0" for no additions and "1" for re-recording only. It does
    ''' nothing before authentication, and a restriction not listed below leaves the combo
    ''' unchanged.
    ''' </summary>
    Private Sub ApplyPermissionRestriction(sender As Object, e As EventArgs)
        Try
            If Not globBoolAuthenticatedOK Then
                Exit Sub
            End If
            ' SelectedValue must be an AppAddPermission; any other value throws into the Catch,
            ' which logs it.
            Dim tempAPA As AppAddPermission = CType(cboAddPermission.SelectedValue, AppAddPermission)
            Select Case tempAPA.Restriction
                ' The single option is selected and the combo disabled, so the user cannot change
                ' it.
                Case AppAddPermission.Active.No_Additions_Allowed
                    cboAllowedAdditions.Items.Clear()
                    cboAllowedAdditions.Items.Add(New ComboboxItem("No additions allowed", CStr(0), Nothing, Nothing))
                    cboAllowedAdditions.SelectedIndex = 0
                    cboAllowedAdditions.Enabled = False
                    ToolTip1.SetToolTip(cboAllowedAdditions, "No additions allowed")

                Case AppAddPermission.Active.FacebookReRecording_Only
                    cboAllowedAdditions.Items.Clear()
                    cboAllowedAdditions.Items.Add(New ComboboxItem("Re-recording only", CStr(1), Nothing, Nothing))
                    cboAllowedAdditions.SelectedIndex = 0
                    cboAllowedAdditions.Enabled = False
                    ToolTip1.SetToolTip(cboAllowedAdditions, "Re-recording only")

                ' Example: if "No additions allowed" (value 0) was selected before, index 1 is
                ' selected again after the rebuild. Any other previous value, or an empty list,
                ' selects "Re-recording only" at index 0.
                Case AppAddPermission.Active.AllAdditions_Allowed_and_ACs
                    Dim intSelected As Integer = 1
                    ' The previous selection has to be read before Clear, which discards it; an
                    ' empty list leaves it at 1.
                    If cboAllowedAdditions.Items.Count > 0 Then
                        ' The stored value must convert to an integer; a non-numeric value throws
                        ' and is logged before Clear runs, so the list is left as it was.
                        intSelected = CInt(Utilities.GetComboValue(cboAllowedAdditions, ""))
                    End If
                    cboAllowedAdditions.Items.Clear()
                    cboAllowedAdditions.Items.Add(New ComboboxItem("Re-recording only", CStr(1), Nothing, Nothing))
                    cboAllowedAdditions.Items.Add(New ComboboxItem("No additions allowed", CStr(0), Nothing, Nothing))
                    cboAllowedAdditions.SelectedIndex = 0
                    If intSelected = CInt("0") Then
                        cboAllowedAdditions.SelectedIndex = 1
                    End If
                    cboAllowedAdditions.Enabled = True

            End Select
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the bottom-corner logo row from the panel width. Example: a panel 200 wide and a
    ''' margin panel 20 wide give a 200-wide label, with the picture box starting at 200 and 180
    ''' wide.
    ''' </summary>
    Private Sub ApplyOffsetShift(sender As Object, e As EventArgs)
        Try
            lblBottomCornerLogoName.Width = pnlBottomCornerLogo.Width
            pictureboxBottomCornerLogo.Left = lblBottomCornerLogoName.Width
            pictureboxBottomCornerLogo.Width = lblBottomCornerLogoName.Width - pnlBottomCornerLogoMargin.Width
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' lngT holds the step that failed: 1 no parts, 2 parts list not written, 3 join failed, 4 the finished
    ''' file not queued for publishing, 5 output missing or unverified; 0 means every step succeeded.
    ''' </summary>
    Private Sub RunEncodeJob()
        'This sub joins the recorded parts, if possible, and then performs the PostFlatten.
        Try
            ' Steps run in order: collect parts, write the list and join, pad missing video or
            ' audio, verify, queue, then delete the parts or report. Each block after collection
            ' runs only while lngT is still 0, except the queue step.
            subLog("Post-recording processing starting.")

            ' The global offset is copied onto the recording only for dual encodes.
            If globActiveRecording.IsDualEncode Then
                globActiveRecording.DualEncodeOffsetSecs = globIntDualEncodeGlobalOffset
            End If

            Dim lngT As Integer = 0
            ' Index 0 is the main source and index 1 the "_B" source. Index 1 stays Nothing when
            ' not dual encoding, and every loop exits before reaching it.
            Dim arrFlattenface(1) As ArrayList
            Dim decFlattenTime(1) As Decimal

            For iCount As Integer = 0 To 1
                If iCount = 1 AndAlso Not globActiveRecording.IsDualEncode Then Exit For

                arrFlattenface(iCount) = New ArrayList

                'Collect the raw media parts from which we intend to build the PostFlatten file.
                Dim iPart As Integer = 0
                ' Part names are BaseFileName.mp4 first, then BaseFileName_1.mp4, _2 and so on,
                ' with "_B" before the number for source 1. The search stops at the first missing
                ' name, so with _1 and _3 present but no _2, _3 and later are dropped.
                Do
                    If iPart = 0 Then
                        Dim strFnParamBase As String = Utilities.PathCombine(FileNames.IncompleteFilesFolder, globActiveRecording.BaseFileName & If(iCount = 1, "_B", "") & ".mp4", "", "", "", "", "")
                        If Not File.Exists(strFnParamBase) Then
                            Exit Do
                        End If
                        arrFlattenface(iCount).Add(strFnParamBase)
                    Else
                        Dim strRawFolder As String = FileNames.IncompleteFilesFolder
                        Dim strFnParamPostFull As String = Utilities.PathCombine(strRawFolder, globActiveRecording.BaseFileName & If(iCount = 1, "_B", "") & "_" & iPart.ToString & ".mp4", "", "", "", "", "")
                        If Not File.Exists(strFnParamPostFull) Then
                            Exit Do
                        End If
                        arrFlattenface(iCount).Add(strFnParamPostFull)
                    End If
                    'Now add the duration of the source video to the time it'll take to process the flatten for that source.
                    decFlattenTime(iCount) += Utilities.GetMediaDuration(CStr(arrFlattenface(iCount).Item(arrFlattenface(iCount).Count - 1)))
                    subLog(CStr("Added part " & arrFlattenface(iCount).Item(arrFlattenface(iCount).Count - 1) & " (" & Math.Round(Utilities.GetMediaSeconds(CStr(arrFlattenface(iCount).Item(arrFlattenface(iCount).Count - 1)))) & " secs)."))
                    iPart += 1
                Loop
            Next
            ' Only source 0 is checked for having no parts.
            If arrFlattenface(0).Count = 0 Then
                subLog("No recorded parts were detected to build from.")
                lngT = 1
            End If
            ' decFlattenTime(1) stays zero for a single source, so the total is then just source
            ' 0.
            subLog("Total flattening time: " & Utilities.ShowTimeFromSecs(decFlattenTime(0) + decFlattenTime(1)))

            If lngT = 0 Then
                For iCount As Integer = 0 To 1
                    If iCount = 1 AndAlso Not globActiveRecording.IsDualEncode Then Exit For

                    For iCount2 As Integer = 0 To arrFlattenface(iCount).Count - 1
                        Dim strFlattenface As String = CStr(arrFlattenface(iCount).Item(iCount2))
                        ' Each part path is replaced by its full path, and the join list and
                        ' the clean-up below use the replaced paths.
                        arrFlattenface(iCount).Item(iCount2) = Path.GetFullPath(strFlattenface)
                    Next
                Next

                'Construct the final PostFlatten file from the list of parts.
                For iCount As Integer = 0 To 1
                    If iCount = 1 AndAlso Not globActiveRecording.IsDualEncode Then Exit For
                    Dim strTemp As String = FileNames.IncompleteFilesFolder
                    ' The list file is named by the current file time, with no extension, inside
                    ' the incomplete-files folder.
                    Dim strListFile As String = Path.GetFullPath(Utilities.PathCombine(strTemp, Now.ToFileTime.ToString, "", "", "", "", ""))
                    Dim strFileList As String = ""
                    For iCount2 As Integer = 0 To arrFlattenface(iCount).Count - 1
                        Dim strPart As String = CStr(arrFlattenface(iCount).Item(iCount2))
                        ' Uses ffmpeg concat-list syntax: each path in single quotes with forward
                        ' slashes, and each embedded quote written as '\''. Example:
                        ' C:\Rec\take's.mp4 becomes file 'C:/Rec/take'\''s.mp4'.
                        strFileList = strFileList & "file '" & strPart.Replace("\", "/").Replace("'", "'\''") & "'" & vbCrLf
                    Next
                    Dim strWriteError As String = ""
                    Try
                        ' The list is written as UTF-8 with no byte-order mark, so the first line
                        ' starts with the word file and non-ASCII path characters are kept.
                        My.Computer.FileSystem.WriteAllText(strListFile, strFileList, False, New System.Text.UTF8Encoding(False))
                    Catch ex As Exception
                        strWriteError = ex.Message
                    End Try
                    ' Failure is decided by whether the file exists, not by the caught exception;
                    ' the exception text, if any, is only added to the log.
                    If Not File.Exists(strListFile) Then
                        subLog("The parts list file " & strListFile & " could not be written. " & strWriteError)
                        lngT = 2
                        Exit For
                    End If
                    ' RunFfmpeg turns this into -y -f concat … -i "list" -c copy "PostFlatten", so
                    ' the parts are joined without re-encoding. On failure, Exit For skips the
                    ' second source and leaves the list file on disk.
                    If Not RunFfmpeg(FileNames.FfmpegPath, "Joining", "Joining " & CStr(arrFlattenface(iCount).Count) & " parts for source " & iCount.ToString, "-f concat -safe 0 -i", strListFile, globActiveRecording.FnP_PostFlatten(iCount), CInt(decFlattenTime(iCount))) Then
                        subLog("Joining the recorded parts failed.")
                        lngT = 3
                        Exit For
                    End If
                    Try
                        ' The list is needed only for the join, and a failed delete is ignored.
                        File.Delete(strListFile)
                    Catch ex As Exception
                    End Try
                Next
            End If

            If lngT = 0 Then
                'If there's no video, write in a blank screen until the video duration is reached.
                For iCount As Integer = 0 To 1
                    If globActiveRecording.IsDualEncode = False And iCount = 1 Then Exit For
                    ' HasVideo is one flag for the whole recording, so both sources get a blank
                    ' picture when it is false.
                    If Not globActiveRecording.HasVideo Then
                        subLog("There's no video file, so we can't use reroll to video technique.")
                        ' Input and output are the same file, so RunFfmpeg writes a temporary file
                        ' limited to the file's length and then replaces the original. A failure
                        ' here does not set lngT.
                        If RunFfmpeg(FileNames.FfmpegPath, "Adding blank video", "Adding a blank picture to the recording.", "-f lavfi -i color=c=black", globActiveRecording.FnP_PostFlatten(iCount), globActiveRecording.FnP_PostFlatten(iCount), 0) Then
                            subLog("A blank picture was added to the recording.")
                        End If
                    End If
                Next
                'If there's no audio, roll to silence.
                For iCount As Integer = 0 To 1
                    If globActiveRecording.IsDualEncode = False And iCount = 1 Then Exit For
                    ' Audio is checked per source, and a failed padding is logged but, like the
                    ' video step, does not stop the job.
                    If Not globActiveRecording.HasAudio(iCount) Then
                        If RunFfmpeg(FileNames.FfmpegPath, "Adding silence", "Adding a silent audio track to source " & CStr(iCount), "-f lavfi -i anullsrc", globActiveRecording.FnP_PostFlatten(iCount), globActiveRecording.FnP_PostFlatten(iCount), 0) Then
                            subLog("Rolled to silence for " & Utilities.ShowTimeFromSecs(Utilities.GetMediaDuration(globActiveRecording.FnP_PostFlatten(iCount))) & ".")
                        Else
                            subLog("Not rolling to silence.")
                        End If
                    End If
                Next
            End If

            If lngT = 0 Then
                'Check if there is a PostFlatten file
                For iCount As Integer = 0 To 1
                    If globActiveRecording.IsDualEncode = False And iCount = 1 Then Exit For
                    ' A missing or unverified output is logged (and breaks into an attached
                    ' debugger) and sets lngT to 5, so the parts are kept.
                    If Not File.Exists(globActiveRecording.FnP_PostFlatten(iCount)) Then
                        subLog("There was no PostFlatten file for " & globActiveRecording.FnP_PostFlatten(iCount))
                        lngT = 5
                        If Debugger.IsAttached Then
                            Debugger.Break()
                        End If
                    ElseIf Not RunFfmpeg(FileNames.FfprobePath, "Checking", "Checking the output file for source " & CStr(iCount), "-v error -show_format", globActiveRecording.FnP_PostFlatten(iCount), globActiveRecording.FnP_PostFlatten(iCount), Utilities.GetMediaDuration(globActiveRecording.FnP_PostFlatten(iCount))) Then
                        subLog("The PostFlatten file could not be verified: " & globActiveRecording.FnP_PostFlatten(iCount))
                        lngT = 5
                        If Debugger.IsAttached Then
                            Debugger.Break()
                        End If
                    End If
                Next
            End If

            ' CopyToPublishingQueue runs even after an earlier failure, and its failure replaces any earlier step
            ' number with 4.
            If Not CopyToPublishingQueue(True) Then
                lngT = 4
                subLog("The finished file could not be prepared.")
            End If

            ' Parts are deleted only when every step succeeded; otherwise they stay on disk.
            If lngT = 0 Then
                'Do the deconstruction.
                For iCount As Integer = 0 To 1
                    If iCount = 1 AndAlso Not globActiveRecording.IsDualEncode Then Exit For
                    For iCount2 As Integer = 0 To arrFlattenface(iCount).Count - 1
                        ' When a Parts folder exists, each part is first copied there as its name
                        ' plus ".part". File.Copy without overwrite fails when that name already
                        ' exists; the error is ignored and the part is still deleted.
                        If Directory.Exists(Utilities.PathCombine(FileNames.IncompleteFilesFolder, "Parts", "", "", "", "", "")) Then
                            Try
                                File.Copy(CStr(arrFlattenface(iCount).Item(iCount2)), Utilities.PathCombine(FileNames.IncompleteFilesFolder, "Parts", Path.GetFileName(CStr(arrFlattenface(iCount).Item(iCount2))) & ".part", "", "", "", ""))
                            Catch ex As Exception
                            End Try
                        End If
                        If File.Exists(CStr(arrFlattenface(iCount).Item(iCount2))) Then
                            Try
                                File.Delete(CStr(arrFlattenface(iCount).Item(iCount2)))
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                Next
            Else
                ' The message box is not top-most. Explorer then selects the best file that
                ' exists: the PostFlatten file, else the raw file, else the incomplete-files
                ' folder.
                subLog("No PostFlatten file was created for " & globActiveRecording.FnP(0) & If(globActiveRecording.IsDualEncode, " (dual encode)", "") & " due to problems at step " & CStr(lngT))
                ShowMessageBox("No PostFlatten file was created due to problems at step " & CStr(lngT) & ".",
                               MessageBoxButtons.OK,
                               MessageBoxIcon.Exclamation,
                               False)

                If File.Exists(globActiveRecording.FnP_PostFlatten(0)) Then
                    Process.Start("explorer.exe", "/select," & globActiveRecording.FnP_PostFlatten(0))
                ElseIf File.Exists(globActiveRecording.FnP(0)) Then
                    'So show the user the raw file.
                    Process.Start("explorer.exe", "/select," & globActiveRecording.FnP(0))
                Else
                    'In case for some reason there isn't even a raw file.
                    Process.Start("explorer.exe", "/select," & FileNames.IncompleteFilesFolder)
                End If
                ' The title and preview are reset here because this branch exits before
                ' SetOutputFile runs.
                Me.Text = GetServerUrl() & " - Stopped"
                StopPreview(1)

                ' Schedule bookkeeping runs only while a schedule is active.
                If globBoolScheduleActive Then
                    SetScheduledItemState("Tidying up after scheduled task.")
                    UpdatePendingRows()
                End If
                Exit Sub
            End If
            ' When the form is closing, the UI updates after a successful job are skipped,
            ' although the parts have already been removed.
            If globBoolClosing Then
                Exit Sub
            End If
            ' The status bar ends up showing the path of the finished file.
            SetOutputFile("Completely tidy up after file rebuild.")
            subStatus(globActiveRecording.FnP_PostFlatten(0))
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Event handler for clearing the status bar; subStatus also writes the empty text to the log.
    ''' </summary>
    Private Sub ClearStatus(sender As Object, e As EventArgs)
        Try
            ' An empty string is passed to subStatus to clear the status.
            subStatus("")
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The message box of every part of the form. blnTopMost puts it above all windows.
    ''' </summary>
    Friend Function ShowMessageBox(ByVal strText As String, ByVal mbButtons As MessageBoxButtons, ByVal mbIcon As MessageBoxIcon, ByVal blnTopMost As Boolean) As DialogResult
        ' The flag is set before the box is shown and cleared in Finally, so it is reset on every
        ' return path, including when MessageBox.Show throws.
        globBoolMessageboxShowing = True
        Try
            If blnTopMost Then
                ' A new TopMost form that is never shown serves as owner, so the box appears above
                ' other windows; Using disposes it after the box closes. The caption is always the
                ' product name.
                Using frmTop As New Form With {.TopMost = True}
                    Return MessageBox.Show(frmTop, strText, Application.ProductName, mbButtons, mbIcon)
                End Using
            End If
            Return MessageBox.Show(Me, strText, Application.ProductName, mbButtons, mbIcon)
        Finally
            globBoolMessageboxShowing = False
        End Try
    End Function

    ''' <summary>
    ''' Logs the exception with strInfo first, then shows only its message in an error box owned by
    ''' the form.
    ''' </summary>
    Friend Sub ShowErrorMessage(ByVal ex As Exception, ByVal strInfo As String)
        subLogErr(ex, strInfo)
        ShowMessageBox(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
    End Sub

    ''' <summary>
    ''' Prefixes schedule entries so they can be told apart in the shared log.
    ''' </summary>
    Private Sub subScheduleLog(ByVal strText As String)
        subLog("Schedule: " & strText)
    End Sub

    ''' <summary>
    ''' Every status text is also logged, so the log keeps a history of what the status bar showed.
    ''' </summary>
    Private Sub subStatus(ByVal strText As String)
        subLog(strText)
        tsslStatus.Text = strText
    End Sub

    ''' <summary>
    ''' Runs ffmpeg (or ffprobe) on strInput with strArgs before it; ffmpeg writes strOutput, through a
    ''' temporary file when it is also the input (an added picture or sound then lasts as long as the input).
    ''' True when the tool ends without error.
    ''' </summary>
    Private Function RunFfmpeg(ByVal strExe As String, ByVal strTitle As String, ByVal strStatus As String, ByVal strArgs As String, ByVal strInput As String, ByVal strOutput As String, ByVal intDurationSecs As Integer) As Boolean
        Try
            subStatus(strStatus)
            ' Matching FfprobePath selects probe mode: no output file and no -y, and success
            ' depends only on the exit code.
            Dim blnProbe As Boolean = strExe = FileNames.FfprobePath
            ' When ffmpeg would read and write the same file, it writes to output.tmp.mp4 instead.
            Dim strTarget As String = If(strInput = strOutput AndAlso Not blnProbe, strOutput & ".tmp.mp4", strOutput)
            ' Avoids doubling -i when strArgs already ends with it, and quotes the input path so
            ' spaces survive. Example: "-f lavfi -i color=c=black" plus " -i " plus the quoted
            ' file gives two inputs.
            Dim strCmd As String = strArgs & If(strArgs.EndsWith("-i"), " ", " -i ") & """" & strInput & """"
            If Not blnProbe Then
                ' -y overwrites without prompting. Same-file runs are cut to the input's length
                ' with -t, formatted in the invariant culture so 12.5 is never written 12,5; other
                ' runs stream-copy with -c copy.
                strCmd = "-y " & strCmd & If(strInput = strOutput, " -t " & Utilities.GetMediaSeconds(strInput).ToString(Globalization.CultureInfo.InvariantCulture), " -c copy") & " """ & strTarget & """"
            End If
            subLog(strTitle & ": " & strExe & " " & strCmd)
            Using p As Process = Process.Start(New ProcessStartInfo(strExe, strCmd) With {.UseShellExecute = False, .CreateNoWindow = True, .RedirectStandardError = True})
                ' Reading stderr to the end before WaitForExit keeps the child from blocking on a
                ' full pipe; the text is used only in the failure log.
                Dim strErr As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then
                    subLog(strTitle & " failed: " & strErr)
                    Return False
                End If
            End Using
            ' After a run through the temporary file, the original is deleted and the temporary
            ' file is renamed into its place.
            If strTarget <> strOutput Then
                File.Delete(strOutput)
                File.Move(strTarget, strOutput)
            End If
            ' For ffmpeg, exit code 0 is not enough; the output file must also exist.
            Return blnProbe OrElse File.Exists(strOutput)
        Catch ex As Exception
            subLogErr(ex, strTitle)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts the finished file in the publishing folder for the queue: a copy named by its stream id
    ''' plus the video extension key, and beside it the data file PrepareUploadFile checks.
    ''' </summary>
    Private Function CopyToPublishingQueue(ByVal blnForPublishing As Boolean) As Boolean
        Try
            ' Returns False without doing anything when not publishing or when source 0's
            ' PostFlatten file is missing; only source 0 is queued.
            If Not blnForPublishing OrElse Not File.Exists(globActiveRecording.FnP_PostFlatten(0)) Then Return False
            Directory.CreateDirectory(FileNames.PublishFolder)
            ' The base name is the whole number of seconds since a fixed reference date, rounded
            ' by CInt. Two calls within the same second share a name, and the second overwrites
            ' the first.
            Dim strData As String = Path.Combine(FileNames.PublishFolder, CStr(CInt(Date.Now.Subtract(#1/1/2020#).TotalSeconds)))
            ' The copy overwrites any existing file of that name.
            File.Copy(globActiveRecording.FnP_PostFlatten(0), strData & App.Instances.StringResolver.drc(6820), True)
            ' The JSON is built by concatenation. Its values are the data file name, the
            ' getBase64string result for the copy's path, the auth token, and an expiry as ticks
            ' seven days ahead written as a bare number.
            Dim strJson As String = "{""" & App.Instances.StringResolver.drc(82446) & """:""" & Path.GetFileName(strData) & """,""" & App.Instances.StringResolver.drc(82614) & """:""" & indBasics.getBase64string(strData & App.Instances.StringResolver.drc(6820)) & """,""" & App.Instances.StringResolver.drc(82877) & """:""" & globStrAuthToken & """,""" & App.Instances.StringResolver.drc(82888) & """:" & CStr(Date.Now.AddDays(7).Ticks) & "}"
            ' Encoding.UTF8 writes a byte-order mark at the start of the data file.
            File.WriteAllText(strData, strJson, System.Text.Encoding.UTF8)
            Return True
        Catch ex As Exception
            ' Any failure is logged and returned as False, which RunEncodeJob records as step 4.
            subLogErr(ex, "")
            Return False
        End Try
    End Function
End Class
