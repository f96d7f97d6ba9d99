' Startup and browser wiring for the main form. OnStartup runs once the form loads: it logs,
' awaits InitializeWebViewAsync, handles a few single-argument command-line modes (clean-up and
' exit, a temp-folder write test, a locked mode), then loads or imports configuration and picks
' the setup or main panel. Once the WebView2 control is initialised, its completion handler
' disables dev tools and injects a script. NavigationCompleted then inspects every page that
' loads. subShineLight keeps globStrCurrentColour in step with the colour last sent to the
' busylight, and the three message handlers pass worker results to other form methods.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.Web
Imports Microsoft.Win32
Imports SynoNor.clsCommon
Imports Microsoft.Web.WebView2.Core
Imports System.Drawing.Drawing2D
Imports Microsoft.Web.WebView2.WinForms
Imports System.Configuration
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Sends a colour to the busylight only when it differs from globStrCurrentColour, unless
    ''' boolAlways forces a resend. The global is updated before the device call. A colour matching
    ''' none of the three known constants is still recorded but changes nothing on the device.
    ''' </summary>
    Public Sub subShineLight(strColour As String, Optional boolAlways As Boolean = False)
        If boolAlways OrElse strColour <> globStrCurrentColour Then
            subLog(TextResourcesRM.GetString("strShiningLight_") & FunctionPleaseWait.strColourName(strColour))
            ' An empty or unset current colour is logged as the unknown-colour text, so the first
            ' call still produces a readable log line.
            subLog(TextResourcesRM.GetString("strChangingThingiesColour") & If(String.IsNullOrEmpty(globStrCurrentColour), TextResourcesRM.GetString("strUnknown"), globStrCurrentColour) & TextResourcesRM.GetString("strAColour") & strColour)
            globStrCurrentColour = strColour
            If strColour = Color_PleaseWait Then
                FunctionPleaseWait.Busylight_PleaseWait(busylight)
            ElseIf strColour = Color_Stopped Then
                FunctionPleaseWait.Busylight_Stopped(busylight)
            ElseIf strColour = Color_ShuttingDown Then
                FunctionPleaseWait.Busylight_ShuttingDown(busylight)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when a BackgroundWorker finishes and clears the please-wait state on this form.
    ''' </summary>
    Private Sub OnBackgroundWorkCompleted(ByVal sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Call FunctionPleaseWait.enablePleaseWaitDone(Me)
    End Sub

    ''' <summary>
    ''' The message arrives as Object and is cast with CStr before it is queued. Anything that is
    ''' not convertible to a string throws here.
    ''' </summary>
    Private Sub OnStatusMessageReceived(objMessage As Object)
        PublishQueueItem(CStr(objMessage))
    End Sub

    ''' <summary>
    ''' Data messages are forwarded to SubmitErrorReport as strings, in the same way as status
    ''' messages.
    ''' </summary>
    Private Sub OnDataMessageReceived(objMessage As Object)
        SubmitErrorReport(CStr(objMessage))
    End Sub

    ''' <summary>
    ''' Async Sub, so exceptions cannot reach the caller. The outer Try logs them, deletes any
    ''' pending import file, reports the error and closes the form.
    ''' </summary>
    Private Async Sub OnStartup(sender As Object, e As EventArgs)
        Dim strConfigFnP As String = ""
        Try
            strConfigFnP = Path.Combine(Application.StartupPath, "str110504")
            subStatus("str110533")
            subLog("str110558")
            subLog("str110593" & Application.ProductVersion)
            ' Awaited before anything else so the WebView2 control has its environment before
            ' later code or navigation touches it.
            Await InitializeWebViewAsync()
            If globIntPauseAndResumeAfterXMinutes < 0 Then
                MsgBox("str110616", MsgBoxStyle.Exclamation)
            End If
            ' GetCommandLineArgs puts the executable path at index 0, so a length of 2 means
            ' exactly one user argument.
            If Environment.GetCommandLineArgs().Length = 2 Then
                If Trim(Environment.GetCommandLineArgs()(1).ToString()) = "str110625" Then
                    Try
                        Directory.SetCurrentDirectory(Application.StartupPath)
                        ' The list is split on semicolons and empty entries are skipped, so a
                        ' trailing semicolon is harmless. Each delete targets the temp folder and
                        ' ignores its own failure.
                        For Each strFile As String In "str110646".Split(";"c)
                            If strFile <> "" Then
                                Try
                                    File.Delete(Path.Combine(Path.GetTempPath(), strFile))
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                        Try
                            subRemoveSettings()
                        Catch ex As Exception
                        End Try
                        ' Exit is followed by Return so none of the remaining startup code runs in
                        ' this mode.
                        Application.Exit()
                        Return
                    Catch ex As Exception
                    End Try
                End If
            End If
            If Environment.GetCommandLineArgs().Length = 2 Then
                ' The argument is trimmed, upper-cased and has a fixed substring removed before
                ' comparison. The match is therefore case-insensitive and tolerates that substring
                ' anywhere in the argument.
                If Replace(UCase(Trim(Environment.GetCommandLineArgs()(1).ToString())), "str7722", "") = UCase("str110868") Then
                    ' A write test in the temp folder: create the folder, remove any stale file,
                    ' write the file, delete it again, then remove the folder. Each failing step
                    ' is logged and shown, but startup continues.
                    Dim strTestFolder As String = Path.Combine(Path.GetTempPath(), "str110889")
                    If Not Directory.Exists(strTestFolder) Then
                        Try
                            Directory.CreateDirectory(strTestFolder)
                        Catch ex As Exception
                            subLog("str110908" & strTestFolder & "str15300" & ex.Message)
                            ShowMessageBox("str110987", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        End Try
                    End If
                    If Directory.Exists(strTestFolder) Then
                        Dim strTestFile As String = Path.Combine(strTestFolder, "str111139")
                        If File.Exists(strTestFile) Then
                            Try
                                File.Delete(strTestFile)
                            Catch ex As Exception
                                subLog("str111166" & strTestFile & "str15300" & ex.Message)
                                ShowMessageBox("str111235", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                            End Try
                        End If
                        If Not File.Exists(strTestFile) Then
                            Try
                                My.Computer.FileSystem.WriteAllText(strTestFile, "str111401", False)
                            Catch ex As Exception
                                subLog("str111410" & strTestFile & "str15300" & ex.Message)
                                ShowMessageBox("str111477", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                            End Try
                            If File.Exists(strTestFile) Then
                                Try
                                    File.Delete(strTestFile)
                                Catch ex As Exception
                                    subLog("str111641" & strTestFile & "str15300" & ex.Message)
                                    ShowMessageBox("str111235", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                                End Try
                                ' The folder is removed only after the test file is confirmed
                                ' gone.
                                If Not File.Exists(strTestFile) Then
                                    Directory.Delete(strTestFolder)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            If Environment.GetCommandLineArgs().Length = 2 Then
                ' The argument is compared upper-cased with the key upper-cased, as above.
                If Replace(UCase(Trim(Environment.GetCommandLineArgs()(1).ToString())), "str7722", "") = UCase("str111718") Then
                    ' Locked mode hides every top-level menu except Help and Exit, and disables
                    ' the toolbar buttons that lead to settings, scheduling, testing, logs,
                    ' folders and updates.
                    globBoolLockedMode = True
                    For Each mnuItem As ToolStripMenuItem In MenuStrip1.Items
                        If mnuItem IsNot HelpToolStripMenuItem Then
                            If mnuItem IsNot ExitToolStripMenuItem Then
                                mnuItem.Enabled = False
                                mnuItem.Visible = False
                            End If
                        End If
                    Next
                    SettingsToolStrip.Visible = False
                    AdvancedToolStrip.Visible = False
                    btnSettings.Enabled = False
                    btnAdvanced.Enabled = False
                    btnSchedule.Enabled = False
                    btnTest.Enabled = False
                    btnLogs.Enabled = False
                    btnFolder.Enabled = False
                    btnUpdate.Enabled = False
                End If
            End If
            ' A configuration file beside the executable marks the settings as imported. That file
            ' is deleted further down, once the display is refreshed.
            If File.Exists(strConfigFnP) Then
                subLog("str111727")
                My.Settings.ConfigFileImported = True
            End If
            ' Without the pro version, encode testing, scheduled tests and OBS windows are
            ' switched off, and recording is capped at 60 minutes, whatever was configured.
            If Not FunctionIsProVersion() Then
                globIntEncodeTestFrequencySecs = 0
                globBoolTestSchedule = False
                globBoolShowOBSWindows = False
                globIntImposedRecordingLimitMins = 60
            End If
            globStrSettingsBackupFnP = Path.Combine(Application.StartupPath, "str111782")
            ' Configuration is loaded only when no import file exists. If loading fails, the
            ' import file is written and the app restarts. On the next run that file exists, so
            ' the load is skipped, which stops the restart from repeating.
            If Not File.Exists(strConfigFnP) AndAlso Not FunctionLoadConfiguration() Then
                ' Stops only when a debugger is attached, so the load failure can be inspected
                ' before the restart.
                If Debugger.IsAttached Then
                    Debugger.Break()
                End If
                Try
                    My.Computer.FileSystem.WriteAllText(strConfigFnP, "str111807", False)
                Catch ex As Exception
                End Try
                globBoolRestartingDueToAConfigurationFileError = True
                Application.Restart()
                Return
            End If
            subApplyLanguage()
            subSetBusy(False)
            btnStart.Enabled = True
            Dim nvcAppSettings As System.Collections.Specialized.NameValueCollection = ConfigurationManager.AppSettings
            Dim strVersion As String = FunctionGetFrameworkVersion()
            ' An empty framework version is replaced by a fixed text so the checks below have
            ' something to match and the error message has something to show.
            If strVersion = "" Then
                strVersion = "str111828"
            End If
            If UCase(strVersion).Contains("str111885") Then
                strVersion = "str111914"
            End If
            ' Non-pro builds close unless the framework version contains one of two accepted keys.
            ' Pro builds skip this check.
            If Not FunctionIsProVersion() AndAlso Not UCase(strVersion).Contains(UCase("str111943")) AndAlso Not UCase(strVersion).Contains(UCase("str111962")) Then
                ShowMessageBox("str111981" & strVersion & "str112036", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Me.Close()
                Return
            End If
            If Not Directory.Exists(Application.StartupPath) Then
                ShowMessageBox("str112161" & Application.StartupPath, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Me.Close()
                Return
            End If
            ' Right padding the width of a vertical scrollbar keeps buttons from sitting under the
            ' scrollbar when the panel scrolls.
            flpButtons.Padding = New Padding(0, 0, SystemInformation.VerticalScrollBarWidth, 0)
            subLoadSettings()
            Dim boolMissingFiles As Boolean = False
            ' The three required files are checked beside the executable. Any missing one forces
            ' the setup panel below.
            If Not File.Exists(Path.Combine(Application.StartupPath, "str91007")) OrElse Not File.Exists(Path.Combine(Application.StartupPath, "str91234")) OrElse Not File.Exists(Path.Combine(Application.StartupPath, "str6141", "str78580")) Then
                subLog("str112311")
                boolMissingFiles = True
            End If
            MenuStrip1.BackColor = SystemColors.Control
            lblHeader.BackColor = pnlHeader.BackColor
            subRefreshDisplay()
            ' The import file is consumed here, so a later start goes through the normal
            ' configuration load.
            If File.Exists(strConfigFnP) Then
                subLog("str112352")
                Try
                    File.Delete(strConfigFnP)
                Catch ex As Exception
                End Try
            End If
            Dim boolSessionLocked As Boolean = False
            ' SessionSwitch is a static SystemEvents event, so the handler is registered on the
            ' shared event rather than on this form instance.
            AddHandler SystemEvents.SessionSwitch, AddressOf SystemEvents_SessionSwitch
            ' The setup panel is shown when files are missing, or on first run, or when no server
            ' URL is set. Otherwise the main panel is shown.
            If boolMissingFiles OrElse (Not boolSessionLocked AndAlso Not File.Exists(strConfigFnP) AndAlso (My.Settings.FirstRun OrElse My.Settings.ServerUrl = "")) Then
                pnlSetup.Visible = True
            Else
                pnlMain.Visible = True
            End If
        Catch ex As Exception
            ' The import file is removed on error too, so a broken import is not picked up again
            ' on the next start.
            If File.Exists(strConfigFnP) Then
                subLog("str112407")
                Try
                    File.Delete(strConfigFnP)
                Catch exDelete As Exception
                End Try
            End If
            subLogErr(ex, "")
            ShowMessageBox("str112462" & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the loading image and cursor, then checks the finished page. It may switch to the
    ''' first tab, show the error panel, or redirect to a server page.
    ''' </summary>
    Private Async Sub WebView21_NavigationCompleted(sender As Object, e As CoreWebView2NavigationCompletedEventArgs)
        Try
            picLoading.Image = Nothing
            If Me.Cursor <> Cursors.Default Then
                Me.Cursor = Cursors.Default
            End If
            ' The URL is upper-cased for text comparisons. uriTarget is built from the original
            ' Source so that Host keeps its own casing.
            Dim strCurrentUrl As String = UCase(WebView21.Source.ToString())
            subStatus("str112559" & strCurrentUrl)
            Dim uriTarget As Uri = Nothing
            If Not String.IsNullOrEmpty(strCurrentUrl) Then
                uriTarget = New Uri(WebView21.Source.ToString())
            End If
            If String.IsNullOrEmpty(strCurrentUrl) Then
                Return
            End If
            If UCase(strCurrentUrl).StartsWith("str92862") Then
                If tabMain.SelectedIndex <> 0 Then
                    tabMain.SelectedIndex = 0
                End If
            End If
            ' ExecuteScriptAsync returns the script result JSON-encoded, so a string comes back
            ' escaped and wrapped in quotes.
            Dim strResult As String = Await WebView21.ExecuteScriptAsync("str112626")
            ' Unescapes and strips the first and last characters, the quotes. For example, a
            ' returned value of "abc" in quotes (five characters) becomes abc.
            strResult = Regex.Unescape(strResult).Remove(0, 1)
            strResult = strResult.Remove(strResult.Length - 1, 1)
            If Not String.IsNullOrEmpty(strResult) AndAlso strCurrentUrl.Contains(UCase("str106165")) AndAlso strResult.Contains("str112697") Then
                subLog("str112708")
                pnlError.Visible = True
                Return
            End If
            ' The host must equal one value exactly or match another after upper-casing, and the
            ' script result must contain a marker. Then the browser is sent to a fixed path on
            ' GetServerUrl().
            If uriTarget IsNot Nothing AndAlso (uriTarget.Host = "str7821" OrElse UCase(uriTarget.Host) = "str112783") AndAlso strResult.Contains("str112808") Then
                Dim strUrl As String = GetServerUrl() & "str112837"
                subLog("str112884" & strUrl & "str112927" & strCurrentUrl & "str112940" & GetServerUrl())
                WebView21.Source = New Uri(strUrl)
                Return
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the folder from an environment variable as WebView2 user data when it exists, and falls
    ''' back to the per-user local app data path otherwise. The returned value is always Nothing, so
    ''' callers only await completion.
    ''' </summary>
    Private Async Function InitializeWebViewAsync() As Task(Of TaskEventHandler)
        Dim strUserDataFolder As String = Environment.GetEnvironmentVariable("str95673")
        ' If the variable is unset, GetEnvironmentVariable returns Nothing. VB string equality
        ' treats Nothing as equal to "", so this takes the fallback.
        If strUserDataFolder = "" OrElse Not Directory.Exists(strUserDataFolder) Then
            strUserDataFolder = Application.LocalUserAppDataPath
        End If
        If Not Directory.Exists(strUserDataFolder) Then
            Try
                Directory.CreateDirectory(strUserDataFolder)
            Catch ex As Exception
            End Try
        End If
        ' Passing Nothing as the browser folder uses the installed WebView2 runtime. The
        ' environment must exist before EnsureCoreWebView2Async binds it to the control.
        Dim webViewEnvironment As CoreWebView2Environment = Await CoreWebView2Environment.CreateAsync(Nothing, strUserDataFolder, Nothing)
        Await WebView21.EnsureCoreWebView2Async(webViewEnvironment)
        Return Nothing
    End Function

    ''' <summary>
    ''' Raised once the control's CoreWebView2 is ready, which is after the environment was bound in
    ''' InitializeWebViewAsync.
    ''' </summary>
    Private Async Sub WebView21_CoreWebView2InitializationCompleted(sender As Object, e As CoreWebView2InitializationCompletedEventArgs)
        Try
            Try
                ' Disabling dev tools is best effort. A failure is ignored so the script injection
                ' below still runs.
                WebView21.CoreWebView2.Settings.AreDevToolsEnabled = False
            Catch ex As Exception
            End Try
            Dim strScript As String = "str113082"
            ' The script is registered to run on every new document before that page's own
            ' scripts, including pages loaded later.
            Await WebView21.CoreWebView2.AddScriptToExecuteOnDocumentCreatedAsync(strScript)
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

End Class
