' Lists audio capture devices into a combobox, opens capture device property pages, and drives the
' stop-recording, stop-preview and start/stop toggle flow of the main form. BuildDeviceList
' collects Core Audio endpoints as joined "name, separator, identifier" strings, merges DirectShow
' audio filters into them by name, then sorts and loads them into cboAudioDevice.
' HandleRecordToggle reads the record button text to choose between BeginRecordingSession and
' StopRecording, and StopRecording finishes with either RunEncodeJob or StopPreview. The global
' flags globBoolInSubRecordStop and globBoolInSubPreview guard against re-entry: a second caller
' pumps Application.DoEvents until the first clears the flag. Because these waits pump the message
' loop rather than block, other UI events can run while they are in progress.
Imports AForge.Video.DirectShow
Imports CoreAudioApi
Imports App.Instances

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the audio combobox from scratch. Each deviceList entry is a display name and an
    ''' identifier joined by drc(59100), and every later Split on that separator takes the name at
    ''' one index and the identifier at another, so both halves must always be written in that
    ''' order.
    ''' </summary>
    Private Sub BuildDeviceList()
        Try
            'GET LAST AUDIO SOURCE SELECTED
            Dim selectedAudioSource As String = Trim(funcGetComboboxSelectedValue(cboAudioDevice, ""))

            'GET DEVICE LIST
            Dim deviceList As New List(Of String)
            cboAudioDevice.Items.Clear()

            'LOAD AUDIO INPUT DEVICES
            Dim audioDevices As MMDeviceCollection = New MMDeviceEnumerator().EnumerateAudioEndPoints(CType(IntConstants.dqv(29296), EDataFlow), CType(IntConstants.dqv(29300), EDeviceState))
            For deviceIndex As Integer = IntConstants.dqv(29308) To audioDevices.Count - IntConstants.dqv(29304) Step IntConstants.dqv(29392)
                Dim deviceState As EDeviceState = audioDevices(deviceIndex).State
                IntConstants.dqv(29312)
                ' itemText only feeds the log line written at the end of the iteration; the
                ' combobox text comes from micName instead.
                Dim itemText As String = StringResolver.drc(58415)
                itemText = itemText & audioDevices(deviceIndex).FriendlyName & StringResolver.drc(58466)
                ' The state label is picked from the endpoint's State value, and any value not
                ' listed gets the Case Else text, so every endpoint logs some state.
                Select Case CInt(audioDevices(deviceIndex).State)
                    Case IntConstants.dqv(29316)
                        itemText = itemText & StringResolver.drc(58487)
                    Case IntConstants.dqv(29320)
                        itemText = itemText & StringResolver.drc(58496)
                    Case IntConstants.dqv(29324)
                        itemText = itemText & StringResolver.drc(58513)
                    Case IntConstants.dqv(29328)
                        itemText = itemText & StringResolver.drc(58554)
                    Case Else
                        itemText = itemText & StringResolver.drc(58569)
                End Select
                itemText = itemText & StringResolver.drc(1461)
                Dim micName As String = ""
                ' Searches the endpoint's property store for a string value that starts with the
                ' lowercased, trimmed friendly name followed by drc(6891); the first hit becomes
                ' micName, and its property index is written to the log text.
                For channelIndex As Integer = IntConstants.dqv(29336) To audioDevices(deviceIndex).Properties.Count - IntConstants.dqv(29332) Step IntConstants.dqv(29340)
                    ' CStr throws for property values that cannot be turned into a String, and the
                    ' empty Catch skips that property so the scan carries on with the next index.
                    Try
                        If CStr(audioDevices(deviceIndex).Properties(channelIndex).Value).StartsWith(LCase(Trim(audioDevices(deviceIndex).FriendlyName)) & StringResolver.drc(6891)) Then
                            micName = Trim(audioDevices(deviceIndex).Properties(channelIndex).Value)
                            itemText = itemText & StringResolver.drc(58604) & channelIndex.ToString() & StringResolver.drc(58629)
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                Next

                ' Runs only when no property matched. It reads one fixed property: an empty value
                ' leaves micName empty, and any other value gives friendly name + drc(6891) +
                ' value + drc(6896). A failed read is swallowed and micName stays empty.
                If String.Compare(micName, "", IntConstants.dqv(29344) <> 0) = 0 Then
                    Try
                        itemText = itemText & StringResolver.drc(58676)
                        Dim channelName As String = CStr(audioDevices(deviceIndex).Properties(IntConstants.dqv(29348)).Value)
                        If String.Compare(channelName, "", IntConstants.dqv(29352) <> 0) = 0 Then
                            itemText = itemText & StringResolver.drc(58767)
                        Else
                            micName = audioDevices(deviceIndex).FriendlyName & StringResolver.drc(6891) & channelName & StringResolver.drc(6896)
                            itemText = itemText & StringResolver.drc(58850)
                        End If
                    Catch ex As Exception
                    End Try
                End If

                ' Last fallback: the friendly name with drc(58913) removed by
                ' TextRemover.RemoveAll and then trimmed. This fills micName whenever both earlier
                ' steps left it empty.
                If String.Compare(micName, "", IntConstants.dqv(29356) <> 0) = 0 Then
                    micName = Trim(TextRemover.RemoveAll(audioDevices(deviceIndex).FriendlyName, StringResolver.drc(58913), IntConstants.dqv(29360)))
                    itemText = itemText & StringResolver.drc(58938)
                End If

                ' Any name that starts with drc(58991) is replaced as a whole by the fixed name
                ' drc(59008), and the replacement is noted in the log text.
                If micName.StartsWith(StringResolver.drc(58991)) Then
                    micName = StringResolver.drc(59008)
                    itemText = itemText & StringResolver.drc(59057)
                End If

                ' The trimmed endpoint ID becomes the identifier half. It is the value later
                ' compared with the saved selection, while micName is what the user sees.
                deviceList.Add(micName & StringResolver.drc(59100) & Trim(audioDevices(deviceIndex).ID))
                ' The log line is built in an array and then joined: the state and lookup text, a
                ' label, the chosen name, and the ID between drc(6891) and drc(6896).
                Dim logParts As String() = New String(IntConstants.dqv(29364) - 1) {}
                logParts(IntConstants.dqv(29368)) = itemText
                logParts(IntConstants.dqv(29372)) = StringResolver.drc(59107)
                logParts(IntConstants.dqv(29376)) = micName
                logParts(IntConstants.dqv(29380)) = StringResolver.drc(6891)
                logParts(IntConstants.dqv(29384)) = Trim(audioDevices(deviceIndex).ID)
                logParts(IntConstants.dqv(29388)) = StringResolver.drc(6896)
                subLog(String.Concat(logParts))
            Next

            'LOAD DIRECTSHOW AUDIO CAPTURE FILTERS
            For Each filter As FilterInfo In New FilterInfoCollection(FilterCategory.AudioInputDevice)
                ' Each DirectShow audio input filter is merged into the endpoint list by name, or
                ' added as a new entry; filterText gathers the log line for it.
                Dim filterText As String = StringResolver.drc(59140) & filter.Name & StringResolver.drc(15300)
                Dim filterName As String = filter.Name
                ' The flag is taken from the low byte of a constant and set again the same way
                ' when a match is found; the Not found branch below adds the filter as its own
                ' entry.
                Dim found As Boolean = (IntConstants.dqv(29396) And &HFF) <> 0
                For entryIndex As Integer = IntConstants.dqv(29404) To deviceList.Count - IntConstants.dqv(29400) Step IntConstants.dqv(29452)
                    Dim entry As String = deviceList(entryIndex)
                    ' The match is a case-insensitive substring test in either direction against
                    ' the whole joined entry, identifier included. For example, an entry built
                    ' from "USB Mic (2)" contains a filter named "USB Mic", so the two are paired.
                    If LCase(Trim(entry)).Contains(LCase(Trim(filterName))) OrElse LCase(Trim(filterName)).Contains(LCase(Trim(entry))) Then
                        filterText = filterText & StringResolver.drc(59167)
                        ' The first half of the split entry is the Core Audio display name. When
                        ' it differs from the filter name, both names are written to the log.
                        Dim pairedName As String = Split(entry, StringResolver.drc(59100))(IntConstants.dqv(29408))
                        If String.Compare(filterName, pairedName, IntConstants.dqv(29412) <> 0) <> 0 Then
                            Dim textParts As String() = New String(IntConstants.dqv(29416) - 1) {}
                            textParts(IntConstants.dqv(29420)) = filterText
                            textParts(IntConstants.dqv(29424)) = StringResolver.drc(59210)
                            textParts(IntConstants.dqv(29428)) = pairedName
                            textParts(IntConstants.dqv(29432)) = StringResolver.drc(59263)
                            textParts(IntConstants.dqv(29436)) = filterName
                            textParts(IntConstants.dqv(29440)) = StringResolver.drc(59296)
                            filterText = String.Concat(textParts)
                        Else
                            filterText = filterText & StringResolver.drc(24186)
                        End If
                        ' The matched entry keeps its endpoint identifier but takes the filter's
                        ' name as its display name. Exit For means only the first matching entry
                        ' is renamed.
                        deviceList(entryIndex) = filterName & StringResolver.drc(59100) & Split(entry, StringResolver.drc(59100))(IntConstants.dqv(29444))
                        found = (IntConstants.dqv(29448) And &HFF) <> 0
                        Exit For
                    End If
                Next
                If Not found Then
                    ' An unmatched filter is added with its moniker string as the identifier, so
                    ' the list can hold endpoint IDs and DirectShow monikers side by side.
                    deviceList.Add(filterName & StringResolver.drc(59100) & Trim(filter.MonikerString))
                    filterText = filterText & StringResolver.drc(59301)
                End If
                subLog(filterText & StringResolver.drc(6891) & Trim(filter.MonikerString) & StringResolver.drc(6896))
            Next

            'POPULATE DEVICES COMBOBOX
            If deviceList.Count = 0 Then
                ' With nothing found, a single placeholder item is inserted at a fixed position
                ' and selected.
                ComboItemInserter.Insert(cboAudioDevice, IntConstants.dqv(29456), New ComboboxItem(StringResolver.drc(59334), StringResolver.drc(58406), Nothing, Nothing))
                cboAudioDevice.SelectedIndex = IntConstants.dqv(29460)
            Else
                ' Sorting the joined strings orders entries by display name first, because the
                ' name comes before the separator; the identifier only breaks ties.
                deviceList.Sort()
                For Each deviceEntry As String In deviceList
                    Dim sourceName As String = Split(deviceEntry, StringResolver.drc(59100))(IntConstants.dqv(29464))
                    Dim sourceId As String = Split(deviceEntry, StringResolver.drc(59100))(IntConstants.dqv(29468))
                    Dim itemIndex As Integer = cboAudioDevice.Items.Add(New ComboboxItem(sourceName, sourceId, Nothing, Nothing))
                    ' The earlier selection is restored only when it was not empty and equals this
                    ' entry's identifier. The index is that of the item just added, so if two
                    ' entries share an identifier, the later one wins.
                    If String.Compare(selectedAudioSource, "", IntConstants.dqv(29472) <> 0) <> 0 Then
                        If String.Compare(selectedAudioSource, sourceId, IntConstants.dqv(29476) <> 0) = 0 Then
                            cboAudioDevice.SelectedIndex = cboAudioDevice.Items.Count - IntConstants.dqv(29480)
                        End If
                    End If
                Next
                ' When no identifier matched the earlier selection, a fixed item is selected
                ' instead.
                If cboAudioDevice.SelectedItem Is Nothing Then
                    cboAudioDevice.SelectedItem = cboAudioDevice.Items(IntConstants.dqv(29484))
                End If
                ' A further item carrying the same value as the empty-list placeholder is inserted
                ' only after the selection has been settled.
                ComboItemInserter.Insert(cboAudioDevice, IntConstants.dqv(29488), New ComboboxItem(StringResolver.drc(59395), StringResolver.drc(58406), Nothing, Nothing))
            End If
        Catch ex As Exception
            ' Items were cleared at the start, so a failure partway through leaves the combobox
            ' holding only what had been added by then.
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The sender decides which combobox supplies the device value. The default is the first video
    ''' source; the second video source button uses ddVideoSources1 and the audio button uses
    ''' cboAudioDevice.
    ''' </summary>
    Private Sub SelectCaptureDevice(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'GET SELECTED DEVICE NAME
            Dim deviceName As String = Trim(funcGetComboboxSelectedValue(ddVideoSources0, ""))
            If sender Is btn_VideoSource2_Device_Config Then
                deviceName = Trim(funcGetComboboxSelectedValue(ddVideoSources1, ""))
            ElseIf sender Is btn_AudioSource_Config Then
                deviceName = Trim(funcGetComboboxSelectedValue(cboAudioDevice, ""))
            End If
            ' The value is split on a single character. When the number of parts equals the
            ' expected count, one part with drc(59420) removed becomes the search key; otherwise
            ' the whole value is used.
            Dim separators As Char() = New Char(IntConstants.dqv(29492) - 1) {}
            separators(IntConstants.dqv(29496)) = ChrW(IntConstants.dqv(29500))
            Dim nameParts As String() = deviceName.Split(separators)
            If nameParts.Length = IntConstants.dqv(29504) Then
                deviceName = StringReplacer.Replace(nameParts(IntConstants.dqv(29508)), StringResolver.drc(59420), "")
            End If
            Dim deviceFound As Boolean = (IntConstants.dqv(29512) And &HFF) <> 0
            Try
                ' The filter category follows the sender (audio filters for the audio button,
                ' video filters for everything else). A filter matches when its moniker string
                ' contains the key, ignoring case.
                For Each filter As FilterInfo In New FilterInfoCollection(If(sender Is btn_AudioSource_Config, FilterCategory.AudioInputDevice, FilterCategory.VideoInputDevice))
                    If LCase(Trim(filter.MonikerString)).Contains(LCase(Trim(deviceName))) Then
                        deviceFound = (IntConstants.dqv(29516) And &HFF) <> 0
                        Dim captureDevice As VideoCaptureDevice = New VideoCaptureDevice(filter.MonikerString)
                        Dim windowHandle As IntPtr = Handle
                        ' Opens the filter's own property dialog, owned by this form's window
                        ' handle.
                        captureDevice.DisplayPropertyPage(windowHandle)
                        ' The crossbar page is only shown for a running device in AForge, so the
                        ' device is started when needed, the page is shown, and the device is then
                        ' told to stop.
                        If captureDevice.CheckIfCrossbarAvailable() Then
                            If Not captureDevice.IsRunning Then
                                captureDevice.Start()
                            End If
                            If captureDevice.IsRunning Then
                                windowHandle = Handle
                                captureDevice.DisplayCrossbarPropertyPage(windowHandle)
                                Application.DoEvents()
                                captureDevice.SignalToStop()
                                ' Pumps messages until the device reports it has stopped. There is
                                ' no time limit on this wait.
                                Do While captureDevice.IsRunning
                                    Application.DoEvents()
                                Loop
                            End If
                        End If
                        captureDevice = Nothing
                        ' Only the first matching filter is opened.
                        Exit For
                    End If
                Next
            Catch ex As Exception
                subLogErr(ex, "")
            End Try
            ' Also reached when an exception was caught before any filter matched, since
            ' deviceFound is still at its starting value.
            If Not deviceFound Then
                Dim result As DialogResult = ShowMessageBox(StringResolver.drc(59423), CType(IntConstants.dqv(29520), MessageBoxButtons), CType(IntConstants.dqv(29524), MessageBoxIcon), IntConstants.dqv(29528) <> 0)
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' stopCode is only written to the log. errorText, when not empty, is shown to the user before
    ''' stopping, and skipPreviewStop lets the caller skip the StopPreview call near the end.
    ''' </summary>
    Private Sub StopRecording(ByVal stopCode As Integer, Optional ByVal skipPreviewStop As Boolean = False, Optional ByVal errorText As String = "")
        Dim keepState As Boolean
        Dim startedAt As DateTime
        Dim currentTime As DateTime
        Dim elapsed As TimeSpan
        Try
            globActiveRecording.Stopping = IntConstants.dqv(29532) <> 0
            Cursor = Cursors.WaitCursor
            WebView21.Cursor = Cursor
            ' Another stop is already in progress. This call pumps messages until that stop clears
            ' the flag and then performs its own stop. If the time limit is reached first, it logs
            ' the stack trace and returns without touching any state.
            If globBoolInSubRecordStop Then
                'WAIT FOR THE RUNNING STOP TO FINISH
                startedAt = DateTime.Now
                subLog(StringResolver.drc(59540))
                Dim isRunning As Boolean = EncoderProcessChecker.IsRunning()
                Do
                    Application.DoEvents()
                    currentTime = DateTime.Now
                    elapsed = currentTime.Subtract(startedAt)
                    If elapsed.TotalSeconds >= IntConstants.dqy(29536) Then
                        subLog(StringResolver.drc(59674) & LineBreakReplacer.Replace(New StackTrace(IntConstants.dqv(29544) <> 0).ToString(), StringResolver.drc(11814), IntConstants.dqv(29548) <> 0))
                        Exit Sub
                    End If
                Loop While globBoolInSubRecordStop
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        ' Marks this stop as in progress. The flag is assigned again on the shared exit path after
        ' the main Try, so any later caller can see when this stop is over.
        globBoolInSubRecordStop = IntConstants.dqv(29552) <> 0
        keepState = (IntConstants.dqv(29556) And &HFF) <> 0
        Try
            If String.Compare(errorText, "", IntConstants.dqv(29560) <> 0) <> 0 Then
                Dim result As DialogResult = ShowMessageBox(errorText, CType(IntConstants.dqv(29564), MessageBoxButtons), CType(IntConstants.dqv(29568), MessageBoxIcon), IntConstants.dqv(29572) <> 0)
            End If
            SetOutputFile(StringResolver.drc(59808))
            btnStartRecording.Enabled = IntConstants.dqv(29576) <> 0
            panPreviewVideoPaused0.Visible = IntConstants.dqv(29580) <> 0
            btn_Record_PauseResume.Enabled = IntConstants.dqv(29584) <> 0
            subLog(StringResolver.drc(59825) & stopCode.ToString())

            'WAIT MINIMUM RECORDING DURATION
            If globActiveRecording IsNot Nothing Then
                ' A StartTime equal to DateTime.MinValue skips the minimum-duration wait.
                If DateTime.Compare(globActiveRecording.StartTime(IntConstants.dqv(29588)), DateTime.MinValue) <> 0 Then
                    Dim elapsedSeconds As Double
                    Dim minimumSeconds As Double
                    ' The loop pumps messages until the recording has lasted at least the minimum
                    ' number of seconds, so a very short recording still stops only once that
                    ' length is reached.
                    Do
                        Application.DoEvents()
                        ' The start time is in UTC, so the clock is read in UTC too.
                        currentTime = DateTime.Now.ToUniversalTime()
                        elapsed = currentTime.Subtract(globActiveRecording.StartTime(IntConstants.dqv(29592)))
                        elapsedSeconds = elapsed.TotalSeconds
                        minimumSeconds = IntConstants.dqy(29596)
                    Loop Until elapsedSeconds >= minimumSeconds
                End If
            End If

            ' globBoolDECheck2 is reset before RunEncodeAttempt and read again once it returns. If
            ' it is still false, running encoder processes are killed and globBoolDECheck1 is
            ' polled every subWait interval, up to a time limit that is logged when reached.
            globBoolDECheck2 = IntConstants.dqv(29604) <> 0
            Dim encodeOk As Boolean = RunEncodeAttempt(IntConstants.dqv(29608))
            If Not globBoolDECheck2 Then
                If EncoderProcessChecker.IsRunning() Then
                    EncoderProcessKiller.KillAll()
                End If
                subLog(StringResolver.drc(59878))
                Dim waitStart As DateTime = DateTime.Now
                Do
                    subWait(IntConstants.dqy(29612))
                    currentTime = DateTime.Now
                    elapsed = currentTime.Subtract(waitStart)
                    If elapsed.TotalSeconds > IntConstants.dqy(29620) Then
                        subLog(StringResolver.drc(59925))
                        Exit Do
                    End If
                Loop Until globBoolDECheck1
                subLog(StringResolver.drc(60008))
            End If

            'REPORT LIVE BROADCAST END
            If DateTime.Compare(globActiveRecording.LiveBroadcastLastRegisteredAt, DateTime.MinValue) <> 0 Then
                Dim reportParts As String() = New String(IntConstants.dqv(29628) - 1) {}
                reportParts(IntConstants.dqv(29632)) = GetServerUrl()
                reportParts(IntConstants.dqv(29636)) = StringResolver.drc(60051)
                reportParts(IntConstants.dqv(29640)) = Prop.EncoderKey
                reportParts(IntConstants.dqv(29644)) = StringResolver.drc(60092)
                reportParts(IntConstants.dqv(29648)) = Strings.Left(Web.HttpUtility.UrlEncode(txt_Details_Title.Text), IntConstants.dqv(29652))
                reportParts(IntConstants.dqv(29656)) = StringResolver.drc(60139)
                Dim isChecked As Boolean = (If(chkRecordMeeting.Checked, 1, 0) = IntConstants.dqv(29664))
                reportParts(IntConstants.dqv(29660)) = LCase(Trim(isChecked.ToString()))
                reportParts(IntConstants.dqv(29668)) = StringResolver.drc(60148)
                ' The output file name, without its extension, is split on a single character; one
                ' part is cut to a fixed length and has drc(1638) removed.
                Dim recordingSource As String = IO.Path.GetFileNameWithoutExtension(globActiveRecording.FnP(IntConstants.dqv(29676)))
                Dim sourceSeparators As Char() = New Char(IntConstants.dqv(29680) - 1) {}
                sourceSeparators(IntConstants.dqv(29684)) = ChrW(IntConstants.dqv(29688))
                reportParts(IntConstants.dqv(29672)) = StringReplacer.Replace(Strings.Left(recordingSource.Split(sourceSeparators)(IntConstants.dqv(29692)), IntConstants.dqv(29696)), StringResolver.drc(1638), "")
                reportParts(IntConstants.dqv(29700)) = If(globActiveRecording.IsDualEncode, StringResolver.drc(60159), "")
                subDoSynchronousURLRequest(String.Concat(reportParts))
            End If

            ' A kept recording goes on to RunEncodeJob with the in-progress flag set again and
            ' keepState set. An unchecked record option deletes the output file and its data file
            ' and updates the schedule row. A checked option with a failed encode or a missing
            ' file takes neither branch.
            If encodeOk AndAlso chkRecordMeeting.Checked AndAlso globActiveRecording IsNot Nothing AndAlso IO.File.Exists(globActiveRecording.FnP(IntConstants.dqv(29704))) Then
                keepState = (IntConstants.dqv(29708) And &HFF) <> 0
                globBoolInSubRecordStop = IntConstants.dqv(29712) <> 0
                RunEncodeJob()
            ElseIf Not chkRecordMeeting.Checked Then
                DeleteUnrecordedFile(globActiveRecording.FnP(IntConstants.dqv(29716)), IntConstants.dqv(29720) <> 0)
                If globBoolScheduleActive Then
                    SetScheduledItemState(StringResolver.drc(60168))
                End If
            End If

            btn_Record_PauseResume.Text = StringResolver.drc(26456)
            StartErrorReport()
            ' The preview is stopped unless the caller asked to skip it or the recording went on
            ' to be encoded.
            If Not skipPreviewStop AndAlso Not keepState Then
                StopPreview(IntConstants.dqv(29724))
            Else
                SetOutputFile(StringResolver.drc(60187))
            End If
        Catch ex As Exception
            ' On failure, the exception message is shown in the output status text.
            SetOutputFile(StringResolver.drc(60202) & ex.Message)
            subLogErr(ex, "")
        End Try
        ' The in-progress flag, button text and cursor are reset on every path that gets here. The
        ' timed-out early return above bypasses this.
        globBoolInSubRecordStop = IntConstants.dqv(29728) <> 0
        btnStartRecording.Text = StringResolver.drc(26400)
        btnStartRecording.Enabled = IntConstants.dqv(29732) <> 0
        Cursor = Cursors.Default
        WebView21.Cursor = Cursor
        ' When a schedule is active and the recording was not kept, the schedule row and pending
        ' rows are updated here.
        If Not keepState AndAlso globBoolScheduleActive Then
            SetScheduledItemState(StringResolver.drc(60168))
            UpdatePendingRows()
        End If
        ' The encode test timer is re-armed only when a test frequency greater than the constant
        ' threshold is set.
        If globIntEncodeTestFrequencySecs > IntConstants.dqv(29736) Then
            tmrEncodeTest.Interval = IntConstants.dqv(29740)
            tmrEncodeTest.Enabled = IntConstants.dqv(29744) <> 0
        End If
    End Sub

    ''' <summary>
    ''' Does nothing before authentication succeeds or while devices are being refreshed.
    ''' </summary>
    Private Sub UpdateControlStates(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not globBoolAuthenticatedOK OrElse globBoolRefreshingDevices Then Exit Sub

            ' In dual encode or picture-in-picture mode, both sources cannot use the same device
            ' index. The source other than the one just changed is switched to screen capture, and
            ' the user is told why.
            If sender Is ddVideoSources0 Then
                If rb_VideoSource2_UseDevice.Checked Then
                    If ddVideoSources0.SelectedIndex = ddVideoSources1.SelectedIndex Then
                        ' OnOptionSelectionChanged checks the screen option's radio button, and
                        ' the monitor capture option is then set for that source.
                        If mi_DualEncodeMode.Checked OrElse mi_PictureInPicture.Checked Then
                            Dim result As DialogResult = ShowMessageBox(StringResolver.drc(60232), CType(IntConstants.dqv(29756), MessageBoxButtons), CType(IntConstants.dqv(29760), MessageBoxIcon), IntConstants.dqv(29764) <> 0)
                            OnOptionSelectionChanged(rb_VideoSource2_UseScreen, Nothing)
                            rb_VideoSource2_Screen_CaptureMonitor.Checked = IntConstants.dqv(29768) <> 0
                        End If
                    End If
                End If
            ElseIf rb_VideoSource1_UseDevice.Checked Then
                If ddVideoSources0.SelectedIndex = ddVideoSources1.SelectedIndex Then
                    If mi_DualEncodeMode.Checked OrElse mi_PictureInPicture.Checked Then
                        Dim result As DialogResult = ShowMessageBox(StringResolver.drc(60568), CType(IntConstants.dqv(29772), MessageBoxButtons), CType(IntConstants.dqv(29776), MessageBoxIcon), IntConstants.dqv(29780) <> 0)
                        OnOptionSelectionChanged(rb_VideoSource1_UseScreen, Nothing)
                        rb_VideoSource1_Screen_CaptureMonitor.Checked = IntConstants.dqv(29784) <> 0
                    End If
                End If
            End If

            ' Picture-in-picture with both sources of the same kind (screen, device or network)
            ' produces a warning. A hint is added to it only when the dual encode menu item is
            ' both enabled and available.
            If mi_PictureInPicture.Checked Then
                Dim conflictText As String = ""
                If rb_VideoSource1_UseScreen.Checked AndAlso rb_VideoSource2_UseScreen.Checked Then
                    conflictText = StringResolver.drc(60902)
                ElseIf rb_VideoSource1_UseDevice.Checked AndAlso rb_VideoSource2_UseDevice.Checked Then
                    conflictText = StringResolver.drc(60967)
                ElseIf rb_VideoSource1_UseNetwork.Checked AndAlso rb_VideoSource2_UseNetwork.Checked Then
                    conflictText = StringResolver.drc(60994)
                End If
                If String.Compare(conflictText, "", IntConstants.dqv(29788) <> 0) <> 0 Then
                    Dim hintText As String = ""
                    If mi_DualEncodeMode.Enabled AndAlso mi_DualEncodeMode.Available Then
                        hintText = StringResolver.drc(61037)
                    End If
                    Dim messageParts As String() = New String(IntConstants.dqv(29792) - 1) {}
                    messageParts(IntConstants.dqv(29796)) = StringResolver.drc(61177)
                    messageParts(IntConstants.dqv(29800)) = conflictText
                    messageParts(IntConstants.dqv(29804)) = StringResolver.drc(61479)
                    messageParts(IntConstants.dqv(29808)) = hintText
                    messageParts(IntConstants.dqv(29812)) = StringResolver.drc(7716)
                    Dim result As DialogResult = ShowMessageBox(String.Concat(messageParts), CType(IntConstants.dqv(29816), MessageBoxButtons), CType(IntConstants.dqv(29820), MessageBoxIcon), IntConstants.dqv(29824) <> 0)
                End If
            End If

            ' Sets the Enabled state of the configure button for the source that raised the event;
            ' every sender other than ddVideoSources0 is treated as the second source.
            If sender Is ddVideoSources0 Then
                btn_VideoSource1_Device_Config.Enabled = IntConstants.dqv(29828) <> 0
            Else
                btn_VideoSource2_Device_Config.Enabled = IntConstants.dqv(29832) <> 0
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The code value is only used in the start and end log lines.
    ''' </summary>
    Private Sub StopPreview(ByVal code As Integer)
        Dim startTicks As Long
        Try
            globBoolSubPreviewCalledAtLeastOnceSinceAppStart = IntConstants.dqv(29836) <> 0
            ' If another preview stop is running, encoder processes are killed so that it can
            ' finish, and this call pumps messages until that stop clears the flag. There is no
            ' time limit on this wait.
            If globBoolInSubPreview Then
                subLog(StringResolver.drc(61598))
                If EncoderProcessChecker.IsRunning() Then
                    EncoderProcessKiller.KillAll()
                End If
                Do
                    Application.DoEvents()
                Loop While globBoolInSubPreview
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        globBoolInSubPreview = IntConstants.dqv(29840) <> 0
        Threading.Thread.Sleep(IntConstants.dqv(29844))
        Dim currentTime As DateTime = DateTime.Now
        ' ToFileTime gives the moment as a count of 100-nanosecond intervals; the same number
        ' appears in the start and end log lines so the two can be paired.
        startTicks = currentTime.ToFileTime()
        subLog(StringResolver.drc(61725) & code.ToString() & StringResolver.drc(1509) & startTicks.ToString())
        Try
            ' While the application is closing, this returns before the end log line and before
            ' the flag assignment that follows it.
            If globBoolClosing Then
                Exit Sub
            End If
            tmr_Preview.Enabled = IntConstants.dqv(29848) <> 0
            ' Encoder processes are ended only when the current recording is a preview.
            If globActiveRecording IsNot Nothing AndAlso globActiveRecording.IsPreview Then EndEncoderProcesses()
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        subLog(StringResolver.drc(61784) & code.ToString() & StringResolver.drc(1509) & startTicks.ToString())
        globBoolInSubPreview = IntConstants.dqv(29852) <> 0
    End Sub

    ''' <summary>
    ''' Cleans up the source selections before a preview starts. Source 1 falls back to no video
    ''' when its video file option is checked but disabled, when the image file option is checked,
    ''' or when no option is checked at all. Source 2 falls back to monitor screen capture when none
    ''' of its three options is checked.
    ''' </summary>
    Private Sub PrepareNewRecording(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            SetOutputFile(StringResolver.drc(61839))
            tmr_Preview.Enabled = IntConstants.dqv(29856) <> 0
            If Not rb_VideoSource1_UseVideoFile.Enabled AndAlso rb_VideoSource1_UseVideoFile.Checked Then
                OnOptionSelectionChanged(rb_VideoSource1_NoVideo, Nothing)
            ElseIf rb_VideoSource1_UseImageFile.Checked AndAlso rb_VideoSource1_UseImageFile.Checked Then
                OnOptionSelectionChanged(rb_VideoSource1_NoVideo, Nothing)
            ElseIf Not rb_VideoSource1_NoVideo.Checked AndAlso Not rb_VideoSource1_UseScreen.Checked AndAlso Not rb_VideoSource1_UseDevice.Checked AndAlso Not rb_VideoSource1_UseVideoFile.Checked AndAlso Not rb_VideoSource1_UseNetwork.Checked AndAlso Not rb_VideoSource1_UseImageFile.Checked Then
                OnOptionSelectionChanged(rb_VideoSource1_NoVideo, Nothing)
            End If

            If Not rb_VideoSource2_UseScreen.Checked AndAlso Not rb_VideoSource2_UseNetwork.Checked AndAlso Not rb_VideoSource2_UseDevice.Checked Then
                OnOptionSelectionChanged(rb_VideoSource2_UseScreen, Nothing)
                rb_VideoSource2_Screen_CaptureMonitor.Checked = IntConstants.dqv(29860) <> 0
                cboSecondaryScreen.SelectedIndex = IntConstants.dqv(29864)
            End If

            SetOutputFile(StringResolver.drc(61858))
            ' A fresh clsActiveRecording replaces the global one and is marked as a preview before
            ' it is handed to ProcessRecordingStream.
            globActiveRecording = New clsActiveRecording()
            globActiveRecording.IsPreview = IntConstants.dqv(29868) <> 0
            Dim processed As Boolean = ProcessRecordingStream(IntConstants.dqv(29872))
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    Private Sub ReloadIfConnected(Optional ByVal forceReload As Boolean = False)
        Try
            ' Reloads only when the WebView already has a source, unless forceReload asks for a
            ' reload anyway.
            If WebView21.Source IsNot Nothing Then
                btnReload_Click(Nothing, Nothing)
            ElseIf forceReload Then
                btnReload_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The button text serves as the state. It equals drc(26400) when idle, the same text
    ''' StopRecording sets at its end, so a matching text starts a recording and any other text
    ''' stops one.
    ''' </summary>
    Private Sub HandleRecordToggle(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            btnStartRecording.Enabled = IntConstants.dqv(29876) <> 0
            If String.Compare(btnStartRecording.Text, StringResolver.drc(26400), IntConstants.dqv(29880) <> 0) = 0 Then
                Try
                    subLog(StringResolver.drc(61879))
                    ' A failure in subShineLight is logged and does not stop the recording from
                    ' starting.
                    subShineLight(StringResolver.drc(61920), IntConstants.dqv(29884) <> 0)
                Catch ex As Exception
                    subLog(StringResolver.drc(61927) & ex.Message)
                End Try
                ' The disk space check runs only for a real sender. Calls made with Nothing as the
                ' sender skip it and start at once.
                If sender IsNot Nothing Then
                    If mi_EnableDiskSpaceChecking.Checked Then
                        'CHECK FREE DISK SPACE
                        Dim freeBytes As Long = IntConstants.dqv(29888)
                        Try
                            ' The free space arrives through a string conversion. It is then
                            ' divided by three constants and compared with a threshold, and the
                            ' message shows the raw byte count along with the path.
                            freeBytes = funcGetNetworkShareFreeDiskSpaceBytes(Prop.BaseMP4Path).ToString()
                            If freeBytes > IntConstants.dqv(29892) Then
                                If freeBytes / IntConstants.dqy(29896) / IntConstants.dqy(29904) / IntConstants.dqy(29912) < IntConstants.dqy(29920) Then
                                    Dim messageParts As String() = New String(IntConstants.dqv(29928) - 1) {}
                                    messageParts(IntConstants.dqv(29932)) = StringResolver.drc(61970)
                                    messageParts(IntConstants.dqv(29936)) = Prop.BaseMP4Path
                                    messageParts(IntConstants.dqv(29940)) = StringResolver.drc(62015)
                                    messageParts(IntConstants.dqv(29944)) = Format(freeBytes.ToString(), "")
                                    messageParts(IntConstants.dqv(29948)) = StringResolver.drc(62090)
                                    Dim messageText As String = String.Concat(messageParts)
                                    If CInt(MessageBox.Show(messageText, StringResolver.drc(62266), CType(IntConstants.dqv(29952), MessageBoxButtons))) = IntConstants.dqv(29956) Then
                                        ' This answer cancels the start; the button disabled at
                                        ' the top is enabled again, as on the last line.
                                        btnStartRecording.Enabled = IntConstants.dqv(29972) <> 0
                                        Exit Sub
                                    End If
                                    ' Reached when the answer does not cancel: the warning is
                                    ' logged and the start goes ahead.
                                    subLog(StringResolver.drc(62323) & messageText)
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
                BeginRecordingSession()
            Else
                Try
                    subLog(StringResolver.drc(62374))
                    subShineLight(StringResolver.drc(62419), IntConstants.dqv(29960) <> 0)
                Catch ex As Exception
                    subLog(StringResolver.drc(61927) & ex.Message)
                End Try
                ' The toggle stops with a fixed code and passes a constant for skipPreviewStop.
                StopRecording(IntConstants.dqv(29964), IntConstants.dqv(29968) <> 0, "")
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        ' Re-enables the button after either branch, including after errors, since the outer Catch
        ' falls through to this line.
        btnStartRecording.Enabled = IntConstants.dqv(29972) <> 0
    End Sub

    ''' <summary>
    ''' Selects the video source option given as sender (one of the source RadioButtons).
    ''' </summary>
    Private Sub OnOptionSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A sender that is not a RadioButton raises an InvalidCastException, which is logged.
            ' Setting Checked to True on a WinForms radio button clears its automatic siblings in
            ' the same container.
            CType(sender, RadioButton).Checked = True
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the file of a session that was not to be recorded, and its data file when boolWithDataFile is set.
    ''' </summary>
    Private Sub DeleteUnrecordedFile(ByVal strFnP As String, ByVal boolWithDataFile As Boolean)
        ' Does nothing when the output file is missing. In that case the data file is not deleted
        ' either, even if it exists.
        If Not IO.File.Exists(strFnP) Then Exit Sub
        subDeleteFile(strFnP)
        If boolWithDataFile Then subDeleteFile(funcGetDataFileFnPFromMP4FnP(strFnP))
    End Sub

    ''' <summary>
    ''' Writes a status into the state cell of the scheduled item being recorded.
    ''' </summary>
    Private Sub SetScheduledItemState(ByVal strStatus As String)
        Try
            subLog(strStatus)
            ' The grid is written only when the stored index is below the row count. A negative
            ' index throws, and the exception is logged like any other.
            If globIntIndexOfRecordingScheduledItem < monScheduleGrid.Rows.Count Then
                monScheduleGrid.Rows(globIntIndexOfRecordingScheduledItem).Cells(colScheduleState.Index).Value = strStatus
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

End Class
