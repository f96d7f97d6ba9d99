Imports App.Instances

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents frmPublish As ModalForm

    Private WithEvents frmVideoSource1 As ModalForm
    Private WithEvents frmVideoSourceEditNetworkDevices1 As ModalForm
    Private WithEvents frmVideoQuality1 As ModalForm
    Private WithEvents frmVideoQualityEditPresets1 As ModalForm

    Private WithEvents frmVideoSource2 As ModalForm
    Private WithEvents frmVideoSourceEditNetworkDevices2 As ModalForm
    Private WithEvents frmVideoQuality2 As ModalForm
    Private WithEvents frmVideoQualityEditPresets2 As ModalForm

    Private WithEvents frmAudioSource As ModalForm
    Private WithEvents frmAudioQuality As ModalForm
    Private WithEvents frmAudioQualityEditPresets As ModalForm

    Private WithEvents frmMoreDetails As ModalForm

    Private WithEvents frmCategories As ModalForm

    Private WithEvents frmLicence As ModalForm

    Private WithEvents frmExtractResources As ModalForm

    Private WithEvents frmAbout As ModalForm
    Private WithEvents frmDirectXInstall As ModalForm

    Private WithEvents frmScheduler As ModalForm
    Private WithEvents frmAddScheduledItem As ModalForm

    Private WithEvents frmWorkingFolder As ModalForm

    Private WithEvents frmPIPSettings As ModalForm
    Private WithEvents frmSerialSettings As ModalForm

    Private WithEvents frmAudioSync As ModalForm

    Private WithEvents Hook As clsKeyboardAndMouseHook

    ''' <summary>
    ''' Any exception during startup is logged and shown, and then the application exits, so the
    ''' form is never left running half set up.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs)

        Try
            Text = StringResolver.GetString(57034)
            lblSectionStatus.Enabled = IntConstants.GetValue(28880) <> 0
            lblOwner.Text = SystemInformation.UserName
            lblHeader.Text = ProductName

            ' Controls are prepared and the device lists filled before the stored values are
            ' applied further down.
            InitializeControls()
            Refresh()
            PrepareForm()
            RefreshVideoDevices()
            BuildDeviceList()

            chkUseProxy.Checked = IntConstants.GetValue(28884) <> 0
            chkUseSystemProxy.Checked = IntConstants.GetValue(28888) <> 0
            tbAudioSyncAdjustment.Text = Ini.AUDIO_SYNC_ADJUSTMENT

            ApplyControlValues(SettingsControls)
            UpdateControlStates(Nothing, Nothing)
            SelectCheckedRadioButtons()
            ApplyProxySettings()
            ' A later start, which shows the main panel, loads the login page once the saved address
            ' and the proxy are applied.
            If pnlMain.Visible Then ReloadIfConnected(True)
            RefreshStatus()

            lblVersion.Text = Application.ProductVersion

            ' The call below runs only when this control's text is not empty; an empty text skips
            ' it.
            If String.Compare(txtDirectory0.Text, "", IntConstants.GetValue(28892) <> 0) <> 0 Then
                IO.Directory.CreateDirectory(txtDirectory0.Text)
            End If

            ' This runs last, and only if every step above succeeded.
            InitializeApplication()

        Catch ex As Exception
            ' The error is logged before the message box so it is recorded while the box waits for
            ' the user.
            subLog(ex.ToString)
            subLogErr(ex, "")
            Dim response As DialogResult = ShowMessageBox(StringResolver.GetString(57069) & ex.Message, CType(IntConstants.GetValue(28896), MessageBoxButtons), CType(IntConstants.GetValue(28900), MessageBoxIcon), IntConstants.GetValue(28904) <> 0)
            ' Cleanup runs before the exit call so it is not skipped.
            CleanupBeforeExit()
            Application.Exit()
        End Try

    End Sub

    ''' <summary>
    ''' Reads Ini.txt (server address, automatic sign-in, audio sync, working folder) before the
    ''' stored values are applied.
    ''' </summary>
    Private Sub PrepareForm()
        Ini.subParseIni()
    End Sub

    ''' <summary>
    ''' A group of option buttons where the restored values left none checked gets its first one.
    ''' </summary>
    Private Sub SelectCheckedRadioButtons()
        For Each ctl As Control In SettingsControls
            Dim lstOptions As List(Of RadioButton) = ctl.Controls.OfType(Of RadioButton)().ToList()
            If lstOptions.Count > 0 AndAlso Not lstOptions.Any(Function(rb) rb.Checked) Then lstOptions(0).Checked = True
        Next
    End Sub

    Private Sub RefreshStatus()
        lblSectionStatus.Text = If(globBoolAuthenticatedOK, lblOwner.Text, GetServerUrl())
    End Sub

    ''' <summary>
    ''' Stops the preview and its encoder and removes the preview windows. The settings are not
    ''' saved here, because after a failed start the controls may not hold them.
    ''' </summary>
    Private Sub CleanupBeforeExit()
        Try
            globBoolClosing = True
            StopPreview(0)
            For Each vp As VideoPreviewWindow In {vp1, vp2, vpPaused}
                If vp IsNot Nothing Then vp.Dispose()
            Next
        Catch ex As Exception
            subLogErr(ex)
        End Try
    End Sub

End Class
