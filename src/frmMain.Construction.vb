' Builds the main form and holds its form-wide state: flags, counters, a saved rectangle and
' point, and localized setting strings, all set by field initializers before the constructor body
' runs. The constructor creates the designer controls first, then applies text translations for
' the culture named by a resource string, then walks the control tree to apply the dark theme.
' Dispose releases the designer's component container before handing off to the base form.
Imports AForge.Video.DirectShow
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Principal
Imports System.ComponentModel
Imports Microsoft.Web.WebView2.WinForms
Imports System.Collections.Concurrent
Imports System.Windows.Forms
Imports Microsoft.Web.WebView2.Core

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both labels come from the localized resources, so they follow the resource culture that is
    ''' active when the form instance is created.
    ''' </summary>
    Private globStrDynamicStreamingAudioSettings As String = My.Resources.Lang.Lang0494
    Private globStrDynamicStreamingVideoSettings As String = My.Resources.Lang.Lang0495

    Private globIntDualEncodeGlobalOffset As Integer = 0
    Private globBoolInSubRecordStop As Boolean = False
    Private globBoolInSubPreview As Boolean = False
    Private globBoolDECheck1 As Boolean = False
    Private globBoolDECheck2 As Boolean = False
    Private globIntEncodeTestFrequencySecs As Integer = 30
    Private globBoolShowOBSWindows As Boolean = False
    Private globIntImposedRecordingLimitMins As Integer = 0
    Private globBoolTestSchedule As Boolean = False
    Private globIntPauseAndResumeAfterXMinutes As Integer = -1
    Private globBoolAuthenticatedOK As Boolean = False
    Private globBoolRefreshingDevices As Boolean = False
    Private globBoolClosing As Boolean = False
    Private globPtMouseDragPosition As New Point
    Private globBoolPublishStopClicked As Boolean = False
    Private globBoolMandetoryCategorySelection As Boolean = False
    Private globBoolExtractionComplete As Boolean = False
    Private globBoolClearSettingsAndExit As Boolean = False
    Private globBoolSubApplicationClosingHit As Boolean = False
    Private globIntFileExtractCount As Integer = 0
    Private globRectPreMaximise As New Rectangle
    Private globBoolDirectXInstallCancelled As Boolean = False
    Private globBoolPublishingQueueOpen As Boolean = False
    Private globBoolWndProcErrorLogCount As Integer = 0
    Private globIntIndexOfRecordingScheduledItem As Integer = 0
    Private globBoolScheduleActive As Boolean = False
    ''' <summary>
    ''' This starts at the moment the form instance is constructed, not at the first message the
    ''' window handles.
    ''' </summary>
    Private globDTLastLocallyCalledWNDProc As DateTime = Date.Now()
    Private globBoolRestartingDueToAConfigurationFileError As Boolean = False
    Private globStrSettingsBackupFnP As String = ""
    Private globBoolMessageboxShowing As Boolean = False
    Private globBoolLogoutClicked As Boolean = False
    Private globBoolLockedMode As Boolean = False
    Private globBoolMonitoringWBState As Boolean = False
    Private globBoolSubPreviewCalledAtLeastOnceSinceAppStart As Boolean = False
    Private globStrCurrentColour As String = String.Empty

    Private globStrSendLiveFieldsDataResult As String = ""

    Public Sub New()
        ' This must run first, because the translation and theme passes below only reach controls
        ' that already exist; controls added later get neither pass.
        Me.InitializeComponent()
        Translations.ApplyTextTranslations(Me, New System.Globalization.CultureInfo(My.Resources.Lang.Lang0222))
        Controls_SetTheme_MainForm(Me)
    End Sub

    ''' <summary>
    ''' The dark theme of the main form: its colours on every control but the VU meter's bars and peaks, and
    ''' the menu renderer on its strips.
    ''' </summary>
    Private Sub Controls_SetTheme_MainForm(ByVal ctlParent As Control)
        ' Only direct children of pnlVUMeter keep their own BackColor. The panel itself is
        ' recoloured, and those children still get the white ForeColor.
        If ctlParent.Parent IsNot pnlVUMeter Then ctlParent.BackColor = Color.FromArgb(51, 53, 54)
        ctlParent.ForeColor = Color.White
        ' Any ToolStrip-derived control, such as a MenuStrip or StatusStrip, matches here and gets
        ' its own renderer instance.
        If TypeOf ctlParent Is ToolStrip Then CType(ctlParent, ToolStrip).Renderer = New CutomToolStripMenuRenderer()
        ' This recursion is depth-first, so every nested control is themed.
        For Each ctl As Control In ctlParent.Controls
            Controls_SetTheme_MainForm(ctl)
        Next
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then

                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            ' Finally makes the base form dispose even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
