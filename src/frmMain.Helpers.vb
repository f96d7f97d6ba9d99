Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend Const Color_PleaseWait As String = "Yellow"
    Friend Const Color_Stopped As String = "Lime"
    Friend Const Color_ShuttingDown As String = "Black"

    Private ReadOnly busylight As New BusylightSDK.SDK()
    Private ReadOnly TextResourcesRM As Resources.ResourceManager = My.Resources.Lang.ResourceManager
    Private ReadOnly globLstSlides As New List(Of String())

    ''' <summary>
    ''' Replaces the text from intStart to the end; a start past the end appends, a negative one counts from the end.
    ''' </summary>
    Private Function SubstrReplace(strText As String, strReplacement As String, intStart As Integer) As String
        If intStart < 0 Then intStart = Math.Max(0, strText.Length + intStart)
        Return strText.Substring(0, Math.Min(intStart, strText.Length)) & strReplacement
    End Function

    ''' <summary>
    ''' 1 when the form with this window handle is minimised, else 0.
    ''' </summary>
    Private Function IsIconic(intHandle As Integer) As Integer
        Dim frmX As Form = TryCast(Control.FromHandle(New IntPtr(intHandle)), Form)
        Return If(frmX IsNot Nothing AndAlso frmX.WindowState = FormWindowState.Minimized, 1, 0)
    End Function

    ''' <summary>
    ''' Brings the form back inside the working area of its screen.
    ''' </summary>
    Private Sub PositionControls(frmX As Form)
        Dim rectArea As Rectangle = Screen.FromControl(frmX).WorkingArea
        frmX.Left = Math.Max(rectArea.Left, Math.Min(frmX.Left, rectArea.Right - frmX.Width))
        frmX.Top = Math.Max(rectArea.Top, Math.Min(frmX.Top, rectArea.Bottom - frmX.Height))
    End Sub

    ''' <summary>
    ''' Shrinks the form to the working area of its screen; True when the size changed.
    ''' </summary>
    Private Function SetFormAutoSize(frmX As Form) As Boolean
        Dim rectArea As Rectangle = Screen.FromControl(frmX).WorkingArea
        Dim szNew As New Size(Math.Min(frmX.Width, rectArea.Width), Math.Min(frmX.Height, rectArea.Height))
        If szNew = frmX.Size Then Return False
        frmX.Size = szNew
        Return True
    End Function

    ''' <summary>
    ''' Full screen on the screen chosen in cboSecondaryScreen, or a normal window.
    ''' </summary>
    Private Sub SetSecondaryDisplayMode(boolFullScreen As Boolean)
        frmSecondaryDisplay.FormBorderStyle = If(boolFullScreen, FormBorderStyle.None, FormBorderStyle.Sizable)
        If boolFullScreen Then
            Dim scrTarget As Screen = Screen.PrimaryScreen
            For Each scrX As Screen In Screen.AllScreens
                If scrX.DeviceName = CStr(funcGetComboboxSelectedValue(cboSecondaryScreen, "")) Then scrTarget = scrX
            Next
            frmSecondaryDisplay.Bounds = scrTarget.Bounds
        End If
    End Sub

    Private Sub PlaySoundError()
        Media.SystemSounds.Hand.Play()
    End Sub

    Private Function GetNewSlideID() As String
        Return CStr(globLstSlides.Count + 1)
    End Function

    ''' <summary>
    ''' A slide's fields: its id, its title, then the address and the other fields.
    ''' </summary>
    Private Function NewSlideInfo(strID As String, strTitle As String, ParamArray arrFields() As String) As String()
        Return New String() {strID, strTitle}.Concat(arrFields).ToArray()
    End Function

    ''' <summary>
    ''' Takes a file in as a slide under its address; boolFirst puts it before the others.
    ''' </summary>
    Private Sub CreateSlidesWithURL(strUrl As String, arrInfo As String(), boolFirst As Boolean)
        arrInfo(2) = strUrl
        globLstSlides.Insert(If(boolFirst, 0, globLstSlides.Count), arrInfo)
        subLog(String.Join(vbTab, arrInfo))
    End Sub

    ''' <summary>
    ''' Leaves the setup panel for the main one with the server address entered there.
    ''' </summary>
    Private Sub btnStart_Click(sender As Object, e As EventArgs)
        ApplyProxySettings()
        My.Settings.FirstRun = False
        My.Settings.ServerUrl = GetServerUrl()
        My.Settings.Save()
        pnlSetup.Visible = False
        pnlMain.Visible = True
        If Not globBoolAuthenticatedOK Then subNavigateToLoginPage(3, True, False)
    End Sub

    Private Sub btnReload_Click(sender As Object, e As EventArgs)
        pnlError.Visible = False
        subNavigateToLoginPage(1, True, False)
    End Sub

    ''' <summary>
    ''' The page asked to sign out: the session ends and the login page comes back.
    ''' </summary>
    Private Sub OnSignoutTick(sender As Object, e As EventArgs)
        tmrSignout.Enabled = False
        globBoolAuthenticatedOK = False
        globBoolLogoutClicked = True
        lblSectionStatus.Visible = False
        pnlLogin.Visible = True
        subNavigateToLoginPage(2, True, False)
    End Sub

    Private Sub SystemEvents_SessionSwitch(sender As Object, e As SessionSwitchEventArgs)
        subLog(e.Reason.ToString())
    End Sub

    Private Sub subSetBusy(boolBusy As Boolean)
        Me.UseWaitCursor = boolBusy
        subShineLight(If(boolBusy, Color_PleaseWait, Color_Stopped))
    End Sub

    Private Sub subApplyLanguage()
        Translations.ApplyTextTranslations(Me, Threading.Thread.CurrentThread.CurrentUICulture)
    End Sub

    Private Sub subRefreshDisplay()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Under Mono, Reset clears the settings only once one has been read. The close that follows does not save them again.
    ''' </summary>
    Private Sub subRemoveSettings()
        Dim strServerUrl As String = My.Settings.ServerUrl
        My.Settings.Reset()
        globBoolClearSettingsAndExit = True
    End Sub

    ''' <summary>
    ''' Licence check: there is no pro licence here, so this answers not pro.
    ''' </summary>
    Private Function FunctionIsProVersion() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The framework names the code compares are hidden under their keys; a .NET Framework 4 runtime answers under its key.
    ''' </summary>
    Private Function FunctionGetFrameworkVersion() As String
        Return If(Environment.Version.Major = 4, "str111943", "")
    End Function

    ''' <summary>
    ''' Reads Ini.txt beside the program; its server address becomes the saved one.
    ''' </summary>
    Private Function FunctionLoadConfiguration() As Boolean
        Try
            Ini.subParseIni()
            If Ini.SERVER_URL <> "" Then My.Settings.ServerUrl = Ini.SERVER_URL
            Return True
        Catch ex As Exception
            subLogErr(ex, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts the saved server address into the protocol and address controls.
    ''' </summary>
    Private Sub subLoadSettings()
        ' Ini.txt gives the protocol by its key, which ApplyControlValues reads as the first protocol.
        Dim strUrl As String = My.Settings.ServerUrl.Replace("str92862", CStr(cboProtocol.Items(0)))
        Dim intSchemeEnd As Integer = strUrl.IndexOf("://")
        If intSchemeEnd < 0 Then Exit Sub
        Dim strScheme As String = LCase(strUrl.Substring(0, intSchemeEnd + 3))
        If Not cboProtocol.Items.Contains(strScheme) Then cboProtocol.Items.Add(strScheme)
        cboProtocol.SelectedItem = strScheme
        txtServerAddress.Text = strUrl.Substring(intSchemeEnd + 3)
    End Sub

End Class

''' <summary>
''' The "please wait" state and the status light's colours.
''' </summary>
Friend NotInheritable Class FunctionPleaseWait

    Public Shared Function strColourName(strColour As String) As String
        Return Color.FromName(strColour).Name
    End Function

    Public Shared Sub Busylight_PleaseWait(objLight As BusylightSDK.SDK)
        objLight.Light(Color.FromName(frmMain.Color_PleaseWait))
    End Sub

    Public Shared Sub Busylight_Stopped(objLight As BusylightSDK.SDK)
        objLight.Light(Color.FromName(frmMain.Color_Stopped))
    End Sub

    Public Shared Sub Busylight_ShuttingDown(objLight As BusylightSDK.SDK)
        objLight.Light(Color.FromName(frmMain.Color_ShuttingDown))
    End Sub

    Public Shared Sub enablePleaseWaitDone(frmX As Form)
        frmX.UseWaitCursor = False
        frmX.Cursor = Cursors.Default
    End Sub

End Class
