' Handles the main form's window events and start-up setup: it keeps two menu items in step with
' the monitoring and secondary display forms, turns a dropped image file into a new slide, builds
' the publishing hostname and path, fills the settings comboboxes, and drives the embedded
' WebView2 login page. Literal text and numeric settings come from StringResolver and IntConstants
' lookups, so behaviour depends on what those return. Option Compare Text makes the = and <>
' string comparisons in this file ignore case; Contains and StartsWith are not affected. Most
' methods catch Exception and either log it through subLogErr or discard it.
Option Compare Text

Imports App.Instances
Imports Microsoft.Web.WebView2.Core

Partial Public Class frmMain
	Inherits Form

#Region " Private Vars "

#End Region

#Region " Form Events "

	''' <summary>
	''' Derives the secondary-display mode from the secondary form's title. The upper-cased title is
	''' compared with one resolved string, and the same test picks which of two resolved captions
	''' the menu item shows, so the mode and the menu text always change together.
	''' </summary>
	Private Sub UpdateToolbarState(e As Object, h As EventArgs)
		Try
			SetSecondaryDisplayMode(UCase(frmSecondaryDisplay.Text) = StringResolver.GetString(108281))
			If UCase(frmSecondaryDisplay.Text) = StringResolver.GetString(108281) Then
				mnuSecondaryDisplay.Text = StringResolver.GetString(56877)
			Else
				mnuSecondaryDisplay.Text = StringResolver.GetString(108292)
			End If

		Catch ex As Exception
			subLogErr(ex, "")

		End Try
	End Sub

	''' <summary>
	''' Copies the monitoring form's current title onto its menu item whenever this handler runs.
	''' </summary>
	Private Sub SetMenuCaption(e As Object, h As EventArgs)
		Try
			mnuMonitoringDisplay.Text = frmMonitoringDisplay.Text

		Catch ex As Exception
			subLogErr(ex, "")

		End Try
	End Sub

	''' <summary>
	''' Sets the window state to a configured value, then repositions the controls and applies form
	''' auto-sizing in that order, so the layout is computed for the state just set.
	''' </summary>
	Private Sub HandleWindowStateChanged(e As Object, h As EventArgs)
		Try
			Me.WindowState = CType(IntConstants.GetInt(43288), FormWindowState)
			PositionControls(Me)
			Dim boolDummy As Boolean = SetFormAutoSize(Me)

		Catch ex As Exception
			subLogErr(ex, "")

		End Try
	End Sub

	Private Sub UpdateMenuChecks(e As Object, h As EventArgs)
		' Exceptions in this handler are discarded without logging.
		Try
			' An item is checked only when its form is visible, already has a window handle, and
			' the IsIconic result equals a configured value. AndAlso stops the chain early, so
			' Handle is never read on a form without a handle, which in WinForms would create one.
			mnuMonitoringDisplay.Checked = frmMonitoringDisplay.Visible AndAlso frmMonitoringDisplay.IsHandleCreated AndAlso IsIconic(frmMonitoringDisplay.Handle.ToInt32()) = IntConstants.GetInt(43292)
			mnuSecondaryDisplay.Checked = frmSecondaryDisplay.Visible AndAlso frmSecondaryDisplay.IsHandleCreated AndAlso IsIconic(frmSecondaryDisplay.Handle.ToInt32()) = IntConstants.GetInt(43300)

		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Turns a dropped file into a new slide. Only the first path in the drop list is used. For a
	''' drop of C:\Photos\pic.jpg, UCase gives C:\PHOTOS\PIC.JPG and GetExtension gives .JPG, dot
	''' included; that extension, wrapped on both sides in the same resolved string, must occur in a
	''' resolved list of accepted extensions.
	''' </summary>
	Private Sub HandleFileDrop(e As Object, h As DragEventArgs)
		Try
			If h.Data.GetData(DataFormats.FileDrop) IsNot Nothing Then
				Dim strContent As String = StringResolver.GetString(108321)
				Dim strFileName As String = CStr(h.Data.GetData(DataFormats.FileDrop)(0))  'Only 1 accepted
				strFileName = UCase(strFileName)

				'Check that the image is an extension supported by .NET
				If Not strContent.Contains(StringResolver.GetString(108376) & IO.Path.GetExtension(strFileName) & StringResolver.GetString(108376)) Then
					' A rejected extension only plays the error sound; no slide is created.
					PlaySoundError()
					Exit Sub

				End If

				' If loading the bitmap throws, control jumps to the Catch before
				' CreateSlidesWithURL runs, so the user hears the error sound and no slide is
				' added.
				Dim itmImage As Image = funcBitmapFromFile(strFileName)
				' The slide gets a fresh ID from GetNewSlideID and a resolved title, with its
				' other text fields empty; the final flag is true when a configured number is
				' non-zero.
				CreateSlidesWithURL(strFileName, NewSlideInfo(GetNewSlideID(), StringResolver.GetString(57290), "", "", "", "", ""), IntConstants.GetInt(43320) <> 0)
				StopPreview(IntConstants.GetInt(43324))

			End If

		Catch ex As Exception
			PlaySoundError()
			subLogErr(ex, "")

		End Try
	End Sub

	''' <summary>
	''' Sets the drag effect from a configured value without inspecting the dragged data; files are
	''' filtered only on drop, in HandleFileDrop.
	''' </summary>
	Private Sub SetDragEffect(e As Object, h As DragEventArgs)
		h.Effect = CType(IntConstants.GetInt(43328), DragDropEffects)
	End Sub

	''' <summary>
	''' Returns the server hostname and the stream path through the two ByRef parameters. The
	''' external server is used only when the internal-server box is unchecked and
	''' Prop.RTMPServerHostname is set; otherwise the internal settings are used. In both branches,
	''' intSender is compared with a configured number to decide whether a resolved suffix ends the
	''' path.
	''' </summary>
	Private Sub GetPublishUrls(intSender As Integer, ByRef strRTMPServerHostname As String, ByRef strRTMPLiveBroadcastURL As String)
		'Find out the RTMP Url
		If Not chkUseInternalServer.Checked AndAlso Not String.IsNullOrEmpty(Prop.RTMPServerHostname) Then
			strRTMPServerHostname = Prop.RTMPServerHostname
			' The external path is the Base64 form of the site ID's hash code multiplied by a
			' configured Long, then a resolved separator and the broadcast UID. Every occurrence
			' of one resolved string is removed from that combined text before the optional suffix
			' is appended.
			strRTMPLiveBroadcastURL = (funcToBase64String(CStr(Prop.SiteID.GetHashCode() * IntConstants.GetLong(43344))) & StringResolver.GetString(6808) & globActiveRecording.BroadcastUID).Replace(StringResolver.GetString(1638), "") & If(intSender = IntConstants.GetInt(43352), StringResolver.GetString(108558), "")
			Exit Sub
		End If

		strRTMPServerHostname = Prop.RTMPLiveBroadcastURL_Internal
		' With no SaaS site name the path is not reset here, so the next line appends to whatever
		' value the caller passed in; callers need to pass an empty string.
		If Not String.IsNullOrEmpty(Prop.SAASSiteName) Then strRTMPLiveBroadcastURL = Trim(Prop.SAASSiteName) & StringResolver.GetString(7722)
		' The trimmed receiver application name is passed to SubstrReplace together with the
		' trimmed broadcast UID and a configured number.
		strRTMPLiveBroadcastURL = strRTMPLiveBroadcastURL & (SubstrReplace(Trim(txtReceiverAppName.Text), Trim(globActiveRecording.BroadcastUID), IntConstants.GetInt(43356)) & If(intSender = IntConstants.GetInt(43360), StringResolver.GetString(108558), ""))
	End Sub

#End Region

#Region " Controls Initialization "

	''' <summary>
	''' Fills the settings comboboxes and sets their first selection. Nothing is cleared first, so a
	''' second call would add duplicate items. Each ComboboxItem holds display text and a value, and
	''' subSelectComboboxItemByValue selects an item by that value.
	''' </summary>
	Private Sub InitializeControls()
		Try
			Dim strLayouts, strSkins, strOptions As String
			Dim intScreenNum As Integer

			' Each quality overlay label is placed on its combobox, moved right by a configured
			' offset and given the same width; RefreshStreamingState later decides whether it
			' shows.
			lblVideoQuality1Overlay.Location = cboVideoQuality1.Location
			lblVideoQuality1Overlay.Left += IntConstants.GetInt(43364)
			lblVideoQuality1Overlay.Width = cboVideoQuality1.Width
			lblVideoQuality1Overlay.Visible = IntConstants.GetInt(43368) <> 0
			lblVideoQuality2Overlay.Location = cboVideoQuality2.Location
			lblVideoQuality2Overlay.Left += IntConstants.GetInt(43372)
			lblVideoQuality2Overlay.Width = cboVideoQuality2.Width
			lblVideoQuality2Overlay.Visible = IntConstants.GetInt(43376) <> 0
			lblAudioQualityOverlay.Location = cboAudioQuality.Location
			lblAudioQualityOverlay.Left += IntConstants.GetInt(43380)
			lblAudioQualityOverlay.Width = cboAudioQuality.Width

			' Each bitrate item stores its numeric bitrate, converted to text, as the value.
			cboBitrate.Items.Add(New ComboboxItem(StringResolver.GetString(108563), CStr(IntConstants.GetLong(43384)), Nothing, Nothing))
			cboBitrate.Items.Add(New ComboboxItem(StringResolver.GetString(108594), CStr(IntConstants.GetLong(43392)), Nothing, Nothing))
			cboBitrate.Items.Add(New ComboboxItem(StringResolver.GetString(108601), CStr(IntConstants.GetLong(43400)), Nothing, Nothing))
			cboBitrate.Items.Add(New ComboboxItem(StringResolver.GetString(108608), CStr(IntConstants.GetLong(43408)), Nothing, Nothing))
			cboBitrate.SelectedIndex = IntConstants.GetInt(43416)

			'Layouts
			strLayouts = StringResolver.GetString(108615)
			' Extra layouts are appended only for one particular site ID.
			If Prop.SiteID = StringResolver.GetString(108736) Then
				strLayouts = strLayouts & StringResolver.GetString(108743)
			End If
			' Layout, skin and option lists are each one resolved string split on a configured
			' character. Every name goes into both the first and second stream's combobox, so the
			' two lists keep the same order and indexes.
			For Each strLayoutName As String In strLayouts.Split(ChrW(IntConstants.GetInt(43432)))
				cboVideoLayout1.Items.Add(New ComboboxItem(strLayoutName, "", Nothing, Nothing))
				cboVideoLayout2.Items.Add(New ComboboxItem(strLayoutName, "", Nothing, Nothing))
			Next
			cboVideoLayout1.SelectedIndex = IntConstants.GetInt(43444)
			cboVideoLayout2.SelectedIndex = IntConstants.GetInt(43448)

			'Skins
			strSkins = StringResolver.GetString(108764)
			' Extra skins, and further down extra options, are added only when no SaaS site name
			' is set.
			If Prop.SAASSiteName = "" Then
				strSkins = strSkins & StringResolver.GetString(108867)
			End If
			For Each strSkinName As String In strSkins.Split(ChrW(IntConstants.GetInt(43464)))
				cboPlayerSkin1.Items.Add(New ComboboxItem(strSkinName, "", Nothing, Nothing))
				cboPlayerSkin2.Items.Add(New ComboboxItem(strSkinName, "", Nothing, Nothing))
			Next
			subSelectComboboxItemByValue(cboPlayerSkin1, StringResolver.GetString(108918))
			subSelectComboboxItemByValue(cboPlayerSkin2, StringResolver.GetString(108918))

			'Options
			strOptions = StringResolver.GetString(108927)
			If Prop.SAASSiteName = "" Then
				strOptions = strOptions & StringResolver.GetString(108954)
			End If
			For Each strOptionName As String In strOptions.Split(ChrW(IntConstants.GetInt(43488)))
				cboPlayerOption1.Items.Add(New ComboboxItem(strOptionName, "", Nothing, Nothing))
				cboPlayerOption2.Items.Add(New ComboboxItem(strOptionName, "", Nothing, Nothing))
			Next
			cboPlayerOption1.SelectedIndex = IntConstants.GetInt(43500)
			cboPlayerOption2.SelectedIndex = IntConstants.GetInt(43504)

			'Languages
			For Each strLanguage As String In StringResolver.GetString(108999).Split(ChrW(IntConstants.GetInt(43516)))
				cboLanguage.Items.Add(New ComboboxItem(strLanguage, "", Nothing, Nothing))
			Next
			subSelectComboboxItemByValue(cboLanguage, StringResolver.GetString(109096))

			' Record-mode items use the same resolved string as text and value, plus a configured
			' number as the third argument.
			cboRecordMode.Items.Add(New ComboboxItem(StringResolver.GetString(94916), StringResolver.GetString(94916), IntConstants.GetInt(43528), Nothing))
			cboRecordMode.Items.Add(New ComboboxItem(StringResolver.GetString(72654), StringResolver.GetString(72654), IntConstants.GetInt(43532), Nothing))
			cboRecordMode.SelectedIndex = IntConstants.GetInt(43536)

			cboAudioChannels.Items.Add(New ComboboxItem(StringResolver.GetString(92879), "", Nothing, Nothing))
			cboAudioChannels.Items.Add(New ComboboxItem(StringResolver.GetString(92862), "", Nothing, Nothing))
			cboAudioChannels.SelectedIndex = IntConstants.GetInt(43540)

			'Screens
			intScreenNum = IntConstants.GetInt(43544)
			' Screens are numbered in two passes. The first pass takes the primary screen, or
			' every screen when the screen count equals a configured number. The second pass, run
			' only when there are more screens than a configured threshold, adds the non-primary
			' screens. Each item shows its number and keeps the device name as its value.
			For Each objScreen As Screen In Screen.AllScreens
				If objScreen.Primary OrElse Screen.AllScreens.Length = IntConstants.GetInt(43552) Then
					cboMonitoringScreen.Items.Add(New ComboboxItem((intScreenNum + IntConstants.GetInt(43556)).ToString(), objScreen.DeviceName, Nothing, Nothing))
					cboSecondaryScreen.Items.Add(New ComboboxItem((intScreenNum + IntConstants.GetInt(43560)).ToString(), objScreen.DeviceName, Nothing, Nothing))
					intScreenNum += IntConstants.GetInt(43564)
				End If
			Next
			If Screen.AllScreens.Length > IntConstants.GetInt(43572) Then
				For Each objScreen As Screen In Screen.AllScreens
					If Not objScreen.Primary Then
						cboMonitoringScreen.Items.Add(New ComboboxItem((intScreenNum + IntConstants.GetInt(43580)).ToString(), objScreen.DeviceName, Nothing, Nothing))
						cboSecondaryScreen.Items.Add(New ComboboxItem((intScreenNum + IntConstants.GetInt(43584)).ToString(), objScreen.DeviceName, Nothing, Nothing))
						intScreenNum += IntConstants.GetInt(43588)
					End If
				Next
			End If
			cboMonitoringScreen.SelectedIndex = IntConstants.GetInt(43596)
			cboSecondaryScreen.SelectedIndex = IntConstants.GetInt(43600)

			'Quality
			cboAudioQuality.Items.Add(New ComboboxItem(StringResolver.GetString(109103), StringResolver.GetString(109130), IntConstants.GetInt(43604), Nothing))
			cboAudioQuality.Items.Add(New ComboboxItem(StringResolver.GetString(109145), StringResolver.GetString(109174), IntConstants.GetInt(43608), Nothing))
			cboAudioQuality.Items.Add(New ComboboxItem(StringResolver.GetString(109191), StringResolver.GetString(109222), IntConstants.GetInt(43612), Nothing))
			subSelectComboboxItemByValue(cboAudioQuality, StringResolver.GetString(109174))

			' Quality values are delimited strings. UpdateComboDetails and ShowSelectedItemInfo
			' split them into fields for the info labels, and each default item is selected by
			' matching one of these values.
			cboVideoQuality1.Items.Add(New ComboboxItem(StringResolver.GetString(109103), StringResolver.GetString(109235), IntConstants.GetInt(43616), Nothing))
			cboVideoQuality1.Items.Add(New ComboboxItem(StringResolver.GetString(109145), StringResolver.GetString(109256), IntConstants.GetInt(43620), Nothing))
			cboVideoQuality1.Items.Add(New ComboboxItem(StringResolver.GetString(109191), StringResolver.GetString(109277), IntConstants.GetInt(43624), Nothing))
			subSelectComboboxItemByValue(cboVideoQuality1, StringResolver.GetString(109256))

			cboVideoQuality2.Items.Add(New ComboboxItem(StringResolver.GetString(109103), StringResolver.GetString(109235), IntConstants.GetInt(43628), Nothing))
			cboVideoQuality2.Items.Add(New ComboboxItem(StringResolver.GetString(109145), StringResolver.GetString(109256), IntConstants.GetInt(43632), Nothing))
			cboVideoQuality2.Items.Add(New ComboboxItem(StringResolver.GetString(109191), StringResolver.GetString(109277), IntConstants.GetInt(43636), Nothing))
			subSelectComboboxItemByValue(cboVideoQuality2, StringResolver.GetString(109256))

			cboBitrate2.Items.Add(New ComboboxItem(StringResolver.GetString(108563), CStr(IntConstants.GetLong(43640)), IntConstants.GetInt(43648), Nothing))
			cboBitrate2.Items.Add(New ComboboxItem(StringResolver.GetString(108594), CStr(IntConstants.GetLong(43652)), IntConstants.GetInt(43660), Nothing))
			cboBitrate2.Items.Add(New ComboboxItem(StringResolver.GetString(108601), CStr(IntConstants.GetLong(43664)), IntConstants.GetInt(43672), Nothing))
			cboBitrate2.Items.Add(New ComboboxItem(StringResolver.GetString(108608), CStr(IntConstants.GetLong(43676)), IntConstants.GetInt(43684), Nothing))
			subSelectComboboxItemByValue(cboBitrate2, StringResolver.GetString(109302))

			'Planning
			For intHour As Integer = IntConstants.GetInt(43688) To IntConstants.GetInt(43696)
				cboStartHour.Items.Add(New ComboboxItem(intHour.ToString(StringResolver.GetString(7711)), "", Nothing, Nothing))
			Next
			For intHour As Integer = IntConstants.GetInt(43700) To IntConstants.GetInt(43708)
				cboEndHour.Items.Add(New ComboboxItem(intHour.ToString(StringResolver.GetString(7711)), "", Nothing, Nothing))
			Next

			' MinDate, the first of the month, is set first; MonthCalendar rejects a MinDate later
			' than the current MaxDate.
			calPlanning.MinDate = New Date(Now.Year, Now.Month, 1)
			' MaxDate lies a configured number of years ahead and is cut to midnight; TodayDate
			' marks the current day.
			calPlanning.MaxDate = Now.AddYears(IntConstants.GetInt(43712)).Date
			calPlanning.TodayDate = Now.Date

			'Devices
			For intIndex As Integer = 0 To tscboDevices.Items.Count - 1
				' Selects the first device whose upper-cased name does not contain a resolved
				' string. If every name contains it, the selection stays as it was.
				If Not UCase(CStr(tscboDevices.Items(intIndex))).Contains(StringResolver.GetString(8065)) Then
					tscboDevices.SelectedIndex = intIndex
					Exit For
				End If
			Next

		Catch ex As Exception
			subLogErr(ex, "")

		End Try
	End Sub

	''' <summary>
	''' Builds the info label for the video-quality combobox that raised the event; any sender other
	''' than cboVideoQuality1 updates the second label. The selected value is split on a configured
	''' character, and three fields are joined with resolved text. A suffix is added only when the
	''' split gives more fields than a configured count and one field equals a resolved string. An
	''' empty list returns early; no selection, or too few fields, throws into the Catch and is
	''' logged.
	''' </summary>
	Private Sub UpdateComboDetails(e As Object, h As EventArgs)
		Try
			If DirectCast(e, ComboBox).Items.Count = 0 Then
				Exit Sub
			End If

			Dim objItem As ComboboxItem = CType(DirectCast(e, ComboBox).SelectedItem, ComboboxItem)
			Dim lblInfo As Label = lblVideoQuality1Info
			If e Is cboVideoQuality1 Then
				lblInfo = lblVideoQuality1Info
			Else
				lblInfo = lblVideoQuality2Info
			End If

			Dim strSuffix As String = ""
			If CStr(objItem.Value).Split(ChrW(IntConstants.GetInt(43736))).Length > IntConstants.GetInt(43740) Then
				If CStr(objItem.Value).Split(ChrW(IntConstants.GetInt(43752)))(IntConstants.GetInt(43756)) = StringResolver.GetString(13151) Then
					strSuffix = StringResolver.GetString(109334)
				End If
			End If

			lblInfo.Text = CStr(objItem.Value).Split(ChrW(IntConstants.GetInt(43780)))(IntConstants.GetInt(43784)) & StringResolver.GetString(109357) &
				CStr(objItem.Value).Split(ChrW(IntConstants.GetInt(43804)))(IntConstants.GetInt(43808)) & StringResolver.GetString(30935) &
				strSuffix & StringResolver.GetString(8375) &
				CStr(objItem.Value).Split(ChrW(IntConstants.GetInt(43836)))(IntConstants.GetInt(43840)) & StringResolver.GetString(109376)

		Catch ex As Exception
			subLogErr(ex, "")

		End Try
	End Sub

	''' <summary>
	''' Shows two fields of the selected audio-quality value, split on a configured character,
	''' between resolved text. There is no empty-list check here, so a missing selection ends in the
	''' Catch.
	''' </summary>
	Private Sub ShowSelectedItemInfo(e As Object, h As EventArgs)
		Try
			Dim objItem As ComboboxItem = CType(DirectCast(e, ComboBox).SelectedItem, ComboboxItem)
			lblAudioQualityInfo.Text = StringResolver.GetString(109399) &
				CStr(objItem.Value).Split(ChrW(IntConstants.GetInt(43868)))(IntConstants.GetInt(43872)) & StringResolver.GetString(109422) &
				CStr(objItem.Value).Split(ChrW(IntConstants.GetInt(43892)))(IntConstants.GetInt(43896)) & StringResolver.GetString(109463)

		Catch ex As Exception
			subLogErr(ex, "")

		End Try
	End Sub

	''' <summary>
	''' This handler and the next both forward to RefreshStreamingState, so a change to any
	''' streaming option recomputes the overlays and info labels.
	''' </summary>
	Private Sub OnStreamingOptionChanged(e As Object, h As EventArgs)
		RefreshStreamingState()
	End Sub

	Private Sub OnStreamingOptionToggled(e As Object, h As EventArgs)
		RefreshStreamingState()
	End Sub

	''' <summary>
	''' When dynamic streaming is on, the three overlays cover the quality comboboxes and all info
	''' labels show one resolved message. When it is off, the overlays are hidden and sent to the
	''' back, and the labels are rebuilt by calling the selection handlers directly with each
	''' combobox as the sender.
	''' </summary>
	Private Sub RefreshStreamingState()
		Try
			Dim boolDynamic As Boolean = IsDynamicStreamingEnabled()
			lblVideoQuality1Overlay.Visible = boolDynamic
			lblVideoQuality2Overlay.Visible = boolDynamic
			lblAudioQualityOverlay.Visible = boolDynamic
			If Not boolDynamic Then
				lblVideoQuality1Overlay.SendToBack()
				lblVideoQuality2Overlay.SendToBack()
				lblAudioQualityOverlay.SendToBack()
				ShowSelectedItemInfo(cboAudioQuality, Nothing)
				UpdateComboDetails(cboVideoQuality1, Nothing)
				UpdateComboDetails(cboVideoQuality2, Nothing)
			Else
				lblAudioQualityInfo.Text = StringResolver.GetString(23710)
				lblVideoQuality1Info.Text = lblAudioQualityInfo.Text
				lblVideoQuality2Info.Text = lblAudioQualityInfo.Text
			End If

		Catch ex As Exception
			subLogErr(ex, "")

		End Try
	End Sub

	Private Function IsDynamicStreamingEnabled() As Boolean
		' True only when Prop.DynamicStreamingAvailable matches one configured Boolean and the
		' disable checkbox matches another; each configured number counts as True when it is
		' non-zero.
		Return Prop.DynamicStreamingAvailable = (IntConstants.GetInt(43904) <> 0) AndAlso chkDisableDynamicStreaming.Checked = (IntConstants.GetInt(43912) <> 0)
	End Function

	''' <summary>
	''' Returns an empty string when no external hostname is set. Otherwise the URL is a resolved
	''' prefix, the hostname and one of two resolved endings; the ending depends on the availability
	''' flag and on whether the disable box is unchecked.
	''' </summary>
	Public Function funcGetRTMPLiveBroadcastURL_External() As String
		Dim strUrl As String
		If String.IsNullOrEmpty(Prop.RTMPServerHostname) Then
			strUrl = String.Empty
		ElseIf Prop.DynamicStreamingAvailable = (IntConstants.GetInt(43920) <> 0) AndAlso Not chkDisableDynamicStreaming.Checked Then
			strUrl = StringResolver.GetString(84502) & Prop.RTMPServerHostname & StringResolver.GetString(109470)
		Else
			strUrl = StringResolver.GetString(84502) & Prop.RTMPServerHostname & StringResolver.GetString(109509)
		End If
		Return strUrl
	End Function

	Private Sub HandleUnusedEvent(e As Object, h As EventArgs)
	End Sub

	Private Sub HandleReloadRequest(e As Object, h As EventArgs)
		' The reload button's handler runs with no sender and no event arguments.
		btnReload_Click(Nothing, Nothing)
	End Sub

#End Region

#Region " Web Browser Control & Login"

	''' <summary>
	''' Logs the caller's code, then returns unless the server URL contains a resolved marker.
	''' Cookies are deleted before navigating, so the login page loads without an earlier session.
	''' If WebView2 has not finished initializing, CoreWebView2 is Nothing and the call throws into
	''' the Catch.
	''' </summary>
	Public Sub subNavigateToLoginPage(intSender As Integer, boolAlwaysNavigate As Boolean, boolShowCancelButtonOnWebsite As Boolean)
		Try
			subLog(StringResolver.GetString(109548) & CStr(intSender))

			If Not GetServerUrl().Contains(StringResolver.GetString(109601)) Then
				Exit Sub
			End If
			WebView21.CoreWebView2.CookieManager.DeleteAllCookies()

			Dim strHref As String = GetServerUrl() & StringResolver.GetString(109608)
			If boolShowCancelButtonOnWebsite Then
				strHref = strHref & StringResolver.GetString(109733)
			End If

			' Navigation happens when forced or when the current address, after SubstrReplace,
			' differs from the target; under Option Compare Text this test ignores case. The
			' monitoring flag is set before Source changes, so OnWebViewNavigationStarting already
			' sees it.
			If boolAlwaysNavigate OrElse CStr(SubstrReplace(WebView21.Source.ToString(), "", IntConstants.GetInt(43932))) <> strHref Then
				globBoolMonitoringWBState = IntConstants.GetInt(43940) <> 0
				WebView21.Source = New Uri(strHref)
			End If

		Catch ex As Exception
			subLogErr(ex, "")

		End Try
	End Sub

	''' <summary>
	''' Shows the loading animation and the wait cursor only while globBoolMonitoringWBState is set.
	''' The image is taken from resources only once and then reused, and any exception is discarded.
	''' </summary>
	Private Sub OnWebViewNavigationStarting(e As Object, h As CoreWebView2NavigationStartingEventArgs)
		Try
			subLog(StringResolver.GetString(109750))

			If Not globBoolMonitoringWBState Then
				Exit Sub
			End If

			If picLoading.Image Is Nothing Then
				picLoading.Image = My.Resources.Loading
			End If
			If Me.Cursor <> Cursors.WaitCursor Then
				Me.Cursor = Cursors.WaitCursor
			End If

		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' WebMessageAsJson holds the message as JSON, so a posted string arrives in double quotes. A
	''' message containing a resolved sign-out marker enables the sign-out timer. Otherwise,
	''' "Token=abc" is trimmed to Token=abc, passes the prefix test, and Substring(6) drops the six
	''' characters of Token= to leave abc.
	''' </summary>
	Private Sub OnWebMessageReceived(e As Object, h As CoreWebView2WebMessageReceivedEventArgs)
		Try
			If h.WebMessageAsJson.Contains(StringResolver.GetString(109803)) Then
				tmrSignout.Enabled = IntConstants.GetInt(43952) <> 0
			ElseIf h.WebMessageAsJson.Trim(""""c).StartsWith("Token=") Then
				' The login page hands over its sign-in token; the program signs in with it.
				If TryAutoAuthenticate(h.WebMessageAsJson.Trim(""""c).Substring(6)) Then subCompleteAutoLogin()
			End If

		Catch ex As Exception

		End Try
	End Sub

#End Region

End Class
