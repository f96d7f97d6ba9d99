' Sets up the main recording window at start and takes it down at exit. InitializeApplication
' fills defaults, writes bundled images to disk, builds the three video previews, checks that the
' settings file can be read and runs a set of prompts; any failure it does not catch locally ends
' the program. Closing goes through prRuntimeLoggerClearSettingsAndExit, which sets
' globBoolSubApplicationClosingHit so that the second pass through OnFormClosing lets the close go
' ahead. OnFormClosed then frees the previews and modal forms and waits for the encoder before
' exiting. RefreshVideoDevices rebuilds both video-source lists from the DirectShow capture
' devices and keeps each list's selection when that device is still present.
Imports System.Drawing.Imaging
Imports AForge.Video.DirectShow

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declare global variables"

#End Region

    Private Sub InitializeApplication()
        Try
            subLog("+Starting")

            ' An empty stream name defaults to the machine's name, trimmed and lowercased.
            If txtStreamName.Text = "" Then
                txtStreamName.Text = Replace(Replace(LCase(Trim(Environment.MachineName)), "", ""), "", "")
            End If

            ' Stream names are capped at five characters, so "desktop" becomes "deskt".
            If Len(txtStreamName.Text) > 5 Then
                txtStreamName.Text = Mid(txtStreamName.Text, 1, 5)
            End If

            subLog("Loading settings")

            panAudioOnly.Visible = chkAudioOnly.Checked

            ' The handlers are called directly with no sender, so the panels and buttons that
            ' depend on these controls match the values loaded at start.
            chkAudioOnly_CheckedChanged(Nothing, Nothing)
            ddAudioDevices1_SelectedIndexChanged(Nothing, Nothing)
            ddAudioDevices2_SelectedIndexChanged(Nothing, Nothing)
            ddOutputDestinations_SelectedIndexChanged(Nothing, Nothing)

            ' If the file is missing, the bundled image is saved there as PNG. A failed save is
            ' swallowed here, and the check that follows turns a file that is still missing into
            ' an exception, which the outer catch reports before exiting.
            If Not IO.File.Exists(funcCombinePath(appResourcesDir, "", "", "", "", "", "")) Then
                Try
                    My.Resources.imgLogo.Save(funcCombinePath(appResourcesDir, "", "", "", "", "", ""), ImageFormat.Png)
                Catch
                End Try
            End If

            If Not IO.File.Exists(funcCombinePath(appResourcesDir, "", "", "", "", "", "")) Then
                Throw New Exception("")
            End If

            If Not IO.File.Exists(funcCombinePath(appResourcesDir, "", "", "", "", "", "")) Then
                Try
                    My.Resources.imgLogoSmall.Save(funcCombinePath(appResourcesDir, "", "", "", "", "", ""), ImageFormat.Png)
                Catch
                End Try
            End If

            ' Image.FromFile keeps the file open while the image is in use.
            Image1.BackgroundImage = Image.FromFile(funcCombinePath(appResourcesDir, "", "", "", "", "", ""))
            Image1.BackgroundImageLayout = ImageLayout.None
            Image1.Cursor = Cursors.Hand

            Try
                Dim diL As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(appDataDir)
            Catch
            End Try

            Try
                Dim diStreamSettings As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(funcCombinePath(appDataDir, "StreamSettings", "", "", "", "", ""))
            Catch
            End Try

            Try
                Dim diTempFiles As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(funcCombinePath(appDataDir, "TempFiles", "", "", "", "", ""))
            Catch
            End Try

            prFFMpegAddAllEncoders()

            ' vp2 is built first because vp1 receives it as its last argument. vpPaused reuses the
            ' second preview's settings and gets no partner.
            vp2 = New VideoPreviewWindow(panVideoPreviewLeft1, CStr(ddPreviewSettings1.prGetSelectedValue(CStr(0))), prScalePreviewSize(New Size(CType(ddPreviewSettings1.prGetSelectedValue(CStr(1)), ArrayList).Count, CType(ddPreviewSizes1.prGetSelectedValue(CStr(1.0)), ArrayList).Count)), Nothing)
            vp1 = New VideoPreviewWindow(panVideoPreviewLeft0, CStr(ddPreviewSettings0.prGetSelectedValue(CStr(0))), prScalePreviewSize(New Size(CType(ddPreviewSettings0.prGetSelectedValue(CStr(1)), ArrayList).Count, CType(ddPreviewSizes0.prGetSelectedValue(CStr(1.0)), ArrayList).Count)), vp2)
            vpPaused = New VideoPreviewWindow(panPreviewVideoPaused0, CStr(ddPreviewSettings1.prGetSelectedValue(CStr(0))), prScalePreviewSize(New Size(CType(ddPreviewSettings1.prGetSelectedValue(CStr(1)), ArrayList).Count, CType(ddPreviewSizes1.prGetSelectedValue(CStr(1.0)), ArrayList).Count)), Nothing)
            ' vp1 is the main view, holding the place of vp2's picture-in-picture.
            vp1.SetType(PreviewType.MajorView)
            vp2.SetType(PreviewType.PiP)

            ' Each button gets a fresh key tied to its own text box, so a click on either button
            ' changes only its own directory.
            prAddButtonClickEvent(btnChangeDirectory0, prGetGuid(txtDirectory0))
            prAddButtonClickEvent(btnChangeDirectory1, prGetGuid(txtDirectory1))

            lblRecording.Visible = False
            lblPaused.Visible = False

            Try
                ' Reading any setting loads the user config file. If that file cannot be parsed,
                ' the read throws, and the catch asks whether to go on: going on resets the
                ' settings, saves defaults and restarts the application.
                Dim strSettingsVersion As String = My.Settings.SettingsVersion
            Catch ex As Exception
                subLogErr(ex, "")
                Dim resultSettings As DialogResult = ShowMessageBox("The selected network printer is currently unavailable. A screenshot will be saved in your profile directory instead." & vbCrLf & vbCrLf & "Do you wish to continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, True)
                If resultSettings = DialogResult.No Then
                    ' Not going on: the program ends with its settings file left as it is.
                    globBoolClearSettingsAndExit = True
                    Application.Exit()
                    Return
                End If
                ' The reset values are stamped with the current version and then saved once. The
                ' flag set below lets OnFormClosing pass the close through and keeps OnFormClosed
                ' from starting an error report.
                My.Settings.Reset()
                prSetSettingsDefaults(My.Settings, False)
                My.Settings.Save()
                globBoolClearSettingsAndExit = True

                If IO.File.Exists(globStrSettingsBackupFnP) Then
                    Try
                        IO.File.Delete(globStrSettingsBackupFnP)
                    Catch
                    End Try
                End If

                Application.Restart()
            End Try

            ' An empty version means these settings were never stamped. Upgrade pulls in an
            ' earlier version's values, and the version is then written and saved, so this runs
            ' once. After the reset above the version is already set.
            If Len(My.Settings.SettingsVersion) < 1 Then
                prUpgradeSettings()
            End If

            lblVersion.Text = funcGetVersion()

            ' Each quality group must have one option checked. When none is checked, the first
            ' option is chosen.
            If Not rbVideoQuality0.Checked Then
                If Not rbVideoQuality1.Checked Then
                    If Not rbVideoQuality2.Checked Then
                        rbVideoQuality0.Checked = True
                    End If
                End If
            End If

            If Not rbAudioQuality0.Checked Then
                If Not rbAudioQuality1.Checked Then
                    If Not rbAudioQuality2.Checked Then
                        rbAudioQuality0.Checked = True
                    End If
                End If
            End If

            If globIntEncodeTestFrequencySecs > 0 Then
                Dim resultEncodeTest As DialogResult = ShowMessageBox("Run the Increase Encoding Speed test again?", MessageBoxButtons.YesNo, MessageBoxIcon.Information, True)
                If resultEncodeTest = DialogResult.Yes Then cbIncreaseEncodeVUSpeed.Checked = True
            End If

            ' Runs only when registered and a limit is set. The Registration class never assigns
            ' IsActive, so it reads False.
            If isRegistered() AndAlso globIntImposedRecordingLimitMins > 0 Then
                Dim resultRecordingLimit As DialogResult = ShowMessageBox("The timer limit for your last recording was increased to " & globIntImposedRecordingLimitMins.ToString() & ". Set the new limit now?", MessageBoxButtons.YesNo, MessageBoxIcon.Information, True)
            End If

            Try
                ' The on-screen check is asked for, and the form's current size is kept. Errors
                ' are ignored, so the window just stays where it opened.
                prRestoreWindowPosition(prGetSavedWindowPosition(True, False))
            Catch
            End Try

            UpdateDisplayState()
        Catch ex As Exception
            ' Any error not caught above is logged and shown, and then the program leaves by the
            ' normal exit path.
            subLogErr(ex, "")
            Dim result As DialogResult = ShowMessageBox("Exiting the application. An error has occurred:" & funcFormatException(ex.ToString()), MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            prRuntimeLoggerClearSettingsAndExit()
        End Try
    End Sub

    ''' <summary>
    ''' Stops a plain close and sends it through prRuntimeLoggerClearSettingsAndExit. That method
    ''' sets globBoolSubApplicationClosingHit and posts a new close, which this handler then lets
    ''' through.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            subLog("Starting")

            ' A restart after a configuration error closes without saving or cleaning up.
            If globBoolRestartingDueToAConfigurationFileError = True Then
                Exit Sub
            End If

            If Not globBoolSubApplicationClosingHit AndAlso Not globBoolClearSettingsAndExit Then
                e.Cancel = True
                prRuntimeLoggerClearSettingsAndExit()
            End If

        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Any change of region brings the region-selection form forward if it is still open, and
    ''' restores it first if it was minimized.
    ''' </summary>
    <DebuggerStepThrough()> Private Sub OnSelectRegionChanged(sender As Object, e As System.EventArgs)
        Try
            subLog("Starting")

            If Not globFrmSelectRegion Is Nothing Then
                If isFormOpen(globFrmSelectRegion) Then
                    Dim boolBroughtToFront As Boolean = BringWindowToFront(globFrmSelectRegion)
                End If
            End If

        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Every read of CreateParams also turns on double buffering. An extended window style bit is
    ''' ORed in, and the base class's other bits are kept.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Me.DoubleBuffered = True

            Dim cp As CreateParams = MyBase.CreateParams
            With cp
                .ExStyle = .ExStyle Or &H2000000
            End With
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' The order matters here: previews and modal forms are freed, the timer is stopped, and the
    ''' window is hidden before the slower waits that follow.
    ''' </summary>
    Private Sub OnFormClosed(sender As Object, e As FormClosedEventArgs)
        Try
            If globBoolRestartingDueToAConfigurationFileError = True Then
                Exit Sub
            End If

            'remove custom video device classes
            If Not vp1 Is Nothing Then
                Try
                    prRemoveControl(vp1)
                Catch
                End Try
            End If

            If Not vp2 Is Nothing Then
                Try
                    prRemoveControl(vp2)
                Catch
                End Try
            End If

            If Not vpPaused Is Nothing Then
                Try
                    prRemoveControl(vpPaused)
                Catch
                End Try
            End If

            ' Each form in the list is removed on its own, so one failure does not stop the rest.
            If Not globLstForm Is Nothing Then
                For Each frm As ModalForm In globLstForm
                    Try
                        prRemoveControl(frm)
                    Catch
                    End Try
                Next
            End If

            Try
                tmrMain.Enabled = False
            Catch
            End Try

            Try
                Me.WindowState = FormWindowState.Normal
                Me.Visible = False
                Me.ShowInTaskbar = False
            Catch
            End Try

            ' Error reports are sent only on a normal exit while registered. The wait polls every
            ' 100 ms and ends when Prop.ReportingErrors clears or after 10 seconds.
            If globBoolClearSettingsAndExit = False Then
                If myRegistration.IsActive Then
                    Prop.ReportingErrors = True
                    StartErrorReport()

                    Dim sWatch As DateTime = Date.Now

                    Do
                        subWait(100)
                    Loop Until Date.Now.Subtract(sWatch).TotalSeconds >= 10 OrElse Not Prop.ReportingErrors
                End If
            End If

            globBoolDECheck2 = False 'keep this at the end of the formClosed event
            ' RunEncodeAttempt is expected to set globBoolDECheck2 when it succeeds. If the flag
            ' is still False afterwards, running encoder processes are killed and the code waits
            ' for globBoolDECheck1, checking once a second for up to 30 seconds.
            Dim tempBoolFixError As Boolean = RunEncodeAttempt(50)

            If Not globBoolDECheck2 Then
                If Global.App.Instances.EncoderProcessChecker.IsRunning() Then Global.App.Instances.EncoderProcessKiller.KillAll()
                Console.WriteLine("frmMain.vb - formClosed" & vbCrLf & vbCrLf & "[IN PROGRESS 25]")
                Dim sWatchEncoder As DateTime = Date.Now

                Do
                    subWait(1000)
                    If Date.Now.Subtract(sWatchEncoder).TotalSeconds > 30 Then
                        Console.WriteLine("frmMain.vb - formClosed" & vbCrLf & vbCrLf & "[TIMED OUT]")
                        Exit Do
                    End If
                Loop Until globBoolDECheck1
                Console.WriteLine("frmMain.vb - formClosed" & vbCrLf & vbCrLf & "[COMPLETE]")
            End If

            SetOutputFile("frmMain.vb - formClosed - row 144")

        Catch ex As Exception
            ' End stops the process at once, so no other closing code runs after an error.
            subLogErr(ex, "")
            End
        End Try
    End Sub

    ''' <summary>
    ''' Built on first use from every control on the form and then cached, so controls added later
    ''' are not in the list.
    ''' </summary>
    Private ReadOnly Property MyControls As List(Of Control)
        Get
            If globLstControl Is Nothing Then
                globLstControl = New List(Of Control)
                subGetControls(Me, globLstControl)
            End If
            Return globLstControl
        End Get
    End Property

    ''' <summary>
    ''' globBoolRefreshingDevices stays True while the lists are rebuilt. It is reset outside the
    ''' Try, so an error cannot leave it stuck at True.
    ''' </summary>
    Private Sub RefreshVideoDevices()
        globBoolRefreshingDevices = True

        Dim myStringSelectedItem0 As String
        Dim myStringSelectedItem1 As String
        Dim myArrayList As ArrayList
        Dim myX As AForge.Video.DirectShow.FilterInfo
        Dim myString As String
        Dim n1 As Integer
        Dim myStringGraphicsCardNumberDeviceName As String
        Dim myArrayListD As ArrayList
        Dim myNewItem As ComboboxItem

        Try
            myStringSelectedItem0 = ""
            myStringSelectedItem1 = ""

            'set the currently selected values (we will look them up again after reloading)
            If ddVideoSources0.SelectedItem IsNot Nothing Then
                myStringSelectedItem0 = CStr(ddVideoSources0.prGetSelectedValue(""))
            End If

            If ddVideoSources1.SelectedItem IsNot Nothing Then
                myStringSelectedItem1 = CStr(ddVideoSources1.prGetSelectedValue(""))
            End If

            ddVideoSources0.Items.Clear()
            myArrayList = New ArrayList

            ' One device name is skipped. Repeated names get a count suffix, compared without case
            ' against the names already added, before any suffix. For "Cam", "cam", "Cam" this
            ' gives "Cam", "cam (2)", "Cam (3)".
            For Each myX In New FilterInfoCollection(AForge.Video.DirectShow.FilterCategory.VideoInputDevice)
                myString = myX.Name
                If Trim(myString) <> "Pixelworks" Then

                    n1 = 1

                    For Each Str As String In myArrayList
                        If LCase(myString) = LCase(Str) Then
                            n1 += 1
                        End If
                    Next

                    Dim n2 As Integer = myArrayList.Add(myString)

                    If n1 > 1 Then
                        myString = myString & " (" & CStr(n1) & ")"
                    End If

                    ' Builds the console line for this device: its name and moniker, followed by
                    ' each frame size and a comma.
                    myStringGraphicsCardNumberDeviceName = "{""GraphicsCardNumber"":""" & myString & """," & """DeviceName"":""" & Trim(myX.MonikerString) & """}"
                    myArrayListD = New ArrayList

                    ' The listed names and blank names are not queried, so their resolution list
                    ' stays empty.
                    If Not Trim(myString).StartsWith("SplitCam v2") Then
                        If Trim(myString) <> "OBS Video" Then
                            If Trim(myString) <> "" Then

                                Dim dtFilterV As VideoCaptureDevice
                                dtFilterV = New VideoCaptureDevice(myX.MonikerString)

                                ' Each capability adds one "width x height" entry. The list is
                                ' sorted as text, not by number.
                                For myI As Integer = 0 To dtFilterV.VideoCapabilities.Length - 1
                                    Dim myVideoCapabilities As VideoCapabilities
                                    myVideoCapabilities = dtFilterV.VideoCapabilities(myI)

                                    Dim n3 As Integer = myArrayListD.Add(CDec(myVideoCapabilities.FrameSize.Width).ToString("") & "x" & CDec(myVideoCapabilities.FrameSize.Height).ToString(""))
                                    myStringGraphicsCardNumberDeviceName = myStringGraphicsCardNumberDeviceName & CStr(myVideoCapabilities.FrameSize.Width) & "x" & CStr(myVideoCapabilities.FrameSize.Height) & ","

                                    myVideoCapabilities = Nothing
                                Next
                                dtFilterV = Nothing

                                myArrayListD.Sort()
                            End If
                        End If
                    End If

                    ' The item value is the moniker passed through funcDBValueToString. Reselection
                    ' compares against this value.
                    myNewItem = New ComboboxItem(myString, funcDBValueToString(Trim(myX.MonikerString), "", False), myArrayListD, Nothing)

                    Dim rtnValue As Integer = ddVideoSources0.Items.Add(myNewItem)

                    ' A device whose value equals the remembered one becomes selected again. If
                    ' several match, the last one wins.
                    If myStringSelectedItem0 <> "" Then
                        If myNewItem.Value = myStringSelectedItem0 Then
                            ddVideoSources0.SelectedIndex = ddVideoSources0.Items.Count - 1
                        End If
                    End If

                    Console.WriteLine(myStringGraphicsCardNumberDeviceName.TrimEnd(New Char() {","c}))
                End If
            Next

            ' With no devices found, a placeholder with an empty value keeps the list from being
            ' empty.
            If ddVideoSources0.Items.Count = 0 Then
                ddVideoSources0.Items.Insert(0, New ComboboxItem("No Video Sources Currently Available", "", Nothing, Nothing))
            End If

            ddVideoSources1.Items.Clear()

            ' The second list is copied item by item from the first, placeholder included, and
            ' restores its own earlier selection the same way.
            For myI As Integer = 0 To ddVideoSources0.Items.Count - 1
                Dim myChangedItem As ComboboxItem = TryCast(ddVideoSources0.Items(myI), ComboboxItem)
                Dim rtnValue As Integer = ddVideoSources1.Items.Add(New ComboboxItem(myChangedItem.Text, CStr(myChangedItem.Value), CType(myChangedItem.Tag, ArrayList), Nothing))

                If myStringSelectedItem1 <> "" Then
                    If myChangedItem.Value = myStringSelectedItem1 Then
                        ddVideoSources1.SelectedIndex = ddVideoSources1.Items.Count - 1
                    End If
                End If
            Next

            ' When the earlier device is gone, or nothing was selected before, the last item is
            ' chosen.
            If ddVideoSources0.SelectedItem Is Nothing Then
                ddVideoSources0.SelectedIndex = ddVideoSources0.Items.Count - 1
            End If

            If ddVideoSources1.SelectedItem Is Nothing Then
                ddVideoSources1.SelectedIndex = ddVideoSources1.Items.Count - 1
            End If

        Catch ex As Exception
            subLogErr(ex, "")
        End Try

        globBoolRefreshingDevices = False
    End Sub

    ''' <summary>
    ''' The program's data folder, created when missing.
    ''' </summary>
    Private ReadOnly Property appDataDir As String
        Get
            ' The folder is created on every read. CreateDirectory does nothing when it already
            ' exists.
            Dim strDir As String = funcCombinePath(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "SynoNor")
            IO.Directory.CreateDirectory(strDir)
            Return strDir
        End Get
    End Property

    Private ReadOnly Property appResourcesDir As String
        Get
            ' This folder is combined from the data folder but is not created here.
            Return funcCombinePath(appDataDir, "Resources")
        End Get
    End Property

    ''' <summary>
    ''' Stand-in for the licence: no key is held, so the registration is never active.
    ''' </summary>
    Private ReadOnly myRegistration As New Registration

    Private Class Registration
        Public ReadOnly Property IsActive As Boolean
    End Class

    Private Function isRegistered() As Boolean
        Return myRegistration.IsActive
    End Function

    ''' <summary>
    ''' True only while the form is among the application's open forms.
    ''' </summary>
    Private Function isFormOpen(ByVal frm As Form) As Boolean
        Return Application.OpenForms.Cast(Of Form)().Contains(frm)
    End Function

    Private Function BringWindowToFront(ByVal frm As Form) As Boolean
        If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = FormWindowState.Normal
        frm.BringToFront()
        frm.Activate()
        Return True
    End Function

    ''' <summary>
    ''' Takes a control (a preview, a modal form) off the form and frees it.
    ''' </summary>
    Private Sub prRemoveControl(ByVal ctl As Control)
        If ctl.Parent IsNot Nothing Then ctl.Parent.Controls.Remove(ctl)
        ctl.Dispose()
    End Sub

    ''' <summary>
    ''' The preview height for a size, scaled to the screen's resolution.
    ''' </summary>
    Private Function prScalePreviewSize(ByVal szPreview As Size) As Integer
        ' Scales the height from 96 DPI to the screen's DPI. A height of 240 on a 144 DPI screen
        ' gives 360. The width is not used.
        Using g As Graphics = Me.CreateGraphics()
            Return CInt(szPreview.Height * g.DpiY / 96)
        End Using
    End Function

    Private dicGuidControls As New Dictionary(Of String, Control)

    ''' <summary>
    ''' A new key for a control, by which a button finds it again.
    ''' </summary>
    Private Function prGetGuid(ByVal ctl As Control) As String
        ' Every call adds a new entry, so the dictionary grows by one each time.
        Dim strGuid As String = Guid.NewGuid().ToString()
        dicGuidControls(strGuid) = ctl
        Return strGuid
    End Function

    ''' <summary>
    ''' A click on the button lets the user pick a folder for the text box of the key strGuid.
    ''' </summary>
    Private Sub prAddButtonClickEvent(ByVal btn As Control, ByVal strGuid As String)
        ' The text box is looked up when the button is clicked. The dialog opens at the box's
        ' current path, and the box changes only on OK.
        AddHandler btn.Click, Sub(sender As Object, e As EventArgs)
                                  Dim txtTarget As Control = dicGuidControls(strGuid)
                                  Using fbd As New FolderBrowserDialog With {.SelectedPath = txtTarget.Text}
                                      If fbd.ShowDialog(Me) = DialogResult.OK Then txtTarget.Text = fbd.SelectedPath
                                  End Using
                              End Sub
    End Sub

    ''' <summary>
    ''' Adds the encoders ffmpeg offers to the log, so a missing one can be seen there.
    ''' </summary>
    Private Sub prFFMpegAddAllEncoders()
        Try
            ' Standard output is read to the end inside the Using block, so the whole encoder list
            ' reaches the log before the process is released. A failed start is logged along with
            ' the ffmpeg path.
            Dim psi As New ProcessStartInfo(FileNames.FfmpegPath, "-hide_banner -encoders") With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True}
            Using p As Process = Process.Start(psi)
                subLog(p.StandardOutput.ReadToEnd())
            End Using
        Catch ex As Exception
            subLogErr(ex, Prop.FFMPEGFnP)
        End Try
    End Sub

    ''' <summary>
    ''' The way out of the program: keeps the window's place and the settings, cleans up, then closes the form for good.
    ''' </summary>
    Private Sub prRuntimeLoggerClearSettingsAndExit()
        Try
            ' The flag is set first so that the close posted below gets through OnFormClosing. The
            ' bounds are saved only in the normal state, so a maximized or minimized window keeps
            ' the position saved earlier.
            globBoolSubApplicationClosingHit = True
            If Me.WindowState = FormWindowState.Normal Then My.Settings.WindowPosition = Me.Bounds
            SaveSettings()
            CleanupBeforeExit()
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
        ' The close is posted, not called, so it runs after the current handler returns. That
        ' matters when this is called from OnFormClosing, which has just cancelled a close.
        Me.BeginInvoke(New MethodInvoker(AddressOf prCloseForGood))
    End Sub

    Private Sub prCloseForGood()
        Me.Close()
        ' Mono drops a close asked for while a modal dialog is open: it is asked again a moment later.
        If Me.IsDisposed Then Exit Sub
        ' A one-shot retry: the timer disposes itself and tries again every 500 ms until the form
        ' is disposed.
        Dim tmrRetry As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler tmrRetry.Tick, Sub()
                                      tmrRetry.Dispose()
                                      prCloseForGood()
                                  End Sub
    End Sub

    Private Sub prSetSettingsDefaults(ByVal objSettings As My.MySettings, ByVal boolSave As Boolean)
        ' The only default set is the version stamp, which keeps prUpgradeSettings from running on
        ' the next start.
        objSettings.SettingsVersion = funcGetVersion()
        If boolSave Then objSettings.Save()
    End Sub

    ''' <summary>
    ''' Carries the settings of an earlier version over and marks them as this version's.
    ''' </summary>
    Private Sub prUpgradeSettings()
        My.Settings.Upgrade()
        prSetSettingsDefaults(My.Settings, True)
    End Sub

    ''' <summary>
    ''' The window's place kept at the last exit (empty when none, or when off every screen and boolOnScreenOnly is set).
    ''' </summary>
    Private Function prGetSavedWindowPosition(ByVal boolOnScreenOnly As Boolean, ByVal boolWithSize As Boolean) As Rectangle
        ' An empty saved rectangle is returned as it is. A window saved on a monitor that no
        ' longer exists meets no screen's working area, so Empty comes back and the restore does
        ' nothing.
        Dim rectSaved As Rectangle = My.Settings.WindowPosition
        If rectSaved.IsEmpty Then Return rectSaved
        If Not boolWithSize Then rectSaved.Size = Me.Size
        If boolOnScreenOnly AndAlso Not Screen.AllScreens.Any(Function(scr) scr.WorkingArea.IntersectsWith(rectSaved)) Then Return Rectangle.Empty
        Return rectSaved
    End Function

    Private Sub prRestoreWindowPosition(ByVal rectWindow As Rectangle)
        ' An empty rectangle leaves the window where it opened.
        If Not rectWindow.IsEmpty Then Me.Bounds = rectWindow
    End Sub

    Private Sub chkAudioOnly_CheckedChanged(sender As Object, e As EventArgs)
        panAudioOnly.Visible = chkAudioOnly.Checked
    End Sub

    ''' <summary>
    ''' The audio device's settings page can be opened only for a device, not for the "none" entry at index 0.
    ''' </summary>
    Private Sub ddAudioDevices1_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' No selection (-1) also leaves the button disabled.
        btn_AudioSource_Config.Enabled = cboAudioDevice.SelectedIndex > 0
    End Sub

    Private Sub ddAudioDevices2_SelectedIndexChanged(sender As Object, e As EventArgs)
        ddAudioDevices1_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub ddOutputDestinations_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Any change of output destination updates the control states.
        UpdateControlStates(sender, e)
    End Sub
End Class
