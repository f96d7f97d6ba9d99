Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tmrEncode As System.Windows.Forms.Timer
    Friend WithEvents btnStartRecording As SynoNor.CustomButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_AudioSource_Config As SynoNor.CustomButton
    Friend WithEvents tb_AudioSource_Volume As System.Windows.Forms.TrackBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rb_VideoSource1_UseScreen As System.Windows.Forms.RadioButton
    Friend WithEvents rb_VideoSource1_UseNetwork As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents picVULeft As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_VULeftContainer As System.Windows.Forms.Panel
    Friend WithEvents picVULeftPeak As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_TPAudioSource As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tp_Audio As System.Windows.Forms.TabPage
    Friend WithEvents tp_Video1 As System.Windows.Forms.TabPage
    Friend WithEvents tp_Video2 As System.Windows.Forms.TabPage
    Friend WithEvents pnl_TPAudioQuality As System.Windows.Forms.Panel
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents btn_VideoSource2_Device_Config As SynoNor.CustomButton
    Friend WithEvents chk_VideoSource2_Network_StretchToFit As System.Windows.Forms.CheckBox
    Friend WithEvents chk_VideoSource2_Network_Device_CaptureAudioIfAvailable As System.Windows.Forms.CheckBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents rb_VideoSource2_Screen_CaptureApplication As System.Windows.Forms.RadioButton
    Friend WithEvents rb_VideoSource2_Screen_CaptureRegion As System.Windows.Forms.RadioButton
    Friend WithEvents rb_VideoSource2_Screen_CaptureMonitor As System.Windows.Forms.RadioButton
    Friend WithEvents ll_VideoSource2_Screen_RefreshApplicationList As System.Windows.Forms.LinkLabel
    Friend WithEvents ll_VideoSource2_Screen_SelectRegion As System.Windows.Forms.LinkLabel
    Friend WithEvents chk_VideoSource2_Screen_CaptureMousePointer As System.Windows.Forms.CheckBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents btn_Record_PauseResume As SynoNor.CustomButton
    Friend WithEvents pnl_VideoSource2_ChromaKeyOptions As System.Windows.Forms.Panel
    Friend WithEvents nud_ChromaKey_SpillReduction As System.Windows.Forms.NumericUpDown
    Friend WithEvents nud_ChromaKey_Blend As System.Windows.Forms.NumericUpDown
    Friend WithEvents nud_ChromaKey_Similarity As System.Windows.Forms.NumericUpDown
    Friend WithEvents pb_ChromaKey_Colour As System.Windows.Forms.PictureBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents chk_ChromaKey_UseChromaKey As System.Windows.Forms.CheckBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents panVideoPreviewLeft0 As System.Windows.Forms.Panel
    Friend WithEvents panVideoPreviewLeft1 As System.Windows.Forms.Panel
    Friend WithEvents cd_ChromaKey As System.Windows.Forms.ColorDialog
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents tmrMain As Timer
    Friend WithEvents tmrSignout As Timer
    Friend WithEvents frmMonitoringDisplay As Form
    Friend WithEvents frmSecondaryDisplay As Form
    Friend WithEvents pnlSetup As Panel
    Friend WithEvents pnlError As Panel
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents mnuAutoStart As ToolStripMenuItem
    Friend WithEvents mnuSyncReliveList As ToolStripMenuItem
    Friend WithEvents mnuEncoderQuality As ToolStripMenuItem
    Friend WithEvents mnuEncoderQuality1 As ToolStripMenuItem
    Friend WithEvents mnuEncoderQuality2 As ToolStripMenuItem
    Friend WithEvents mnuEncoderQuality3 As ToolStripMenuItem
    Friend WithEvents mnuMonitoringDisplay As ToolStripMenuItem
    Friend WithEvents mnuSecondaryDisplay As ToolStripMenuItem
    Friend WithEvents tscboDevices As ToolStripComboBox
    Friend WithEvents tsProgressBar As ToolStripProgressBar
    Friend WithEvents Image1 As PictureBox
    Friend WithEvents lblHeader As Label
    Friend WithEvents lblSectionStatus As Label
    Friend WithEvents lblOwner As Label
    Friend WithEvents btnReload As CustomButton
    Friend WithEvents grbServerSettings As GroupBox
    Friend WithEvents txtProxyHost As TextBox
    Friend WithEvents txtProxyPort As TextBox
    Friend WithEvents txtProxyUser As TextBox
    Friend WithEvents txtProxyPassword As TextBox
    Friend WithEvents txtProxyDomain As TextBox
    Friend WithEvents btnStart As CustomButton
    Friend WithEvents grbEncodingManagerCommands As GroupBox
    Friend WithEvents flpButtons As FlowLayoutPanel
    Friend WithEvents btnRecordStop As CustomButton
    Friend WithEvents btnStartPreview As CustomButton
    Friend WithEvents btnSources As CustomButton
    Friend WithEvents btnSettings As CustomButton
    Friend WithEvents btnAdvanced As CustomButton
    Friend WithEvents btnSchedule As CustomButton
    Friend WithEvents btnTest As CustomButton
    Friend WithEvents btnLogs As CustomButton
    Friend WithEvents btnFolder As CustomButton
    Friend WithEvents btnUpdate As CustomButton
    Friend WithEvents grbSectionSpecifics As GroupBox
    Friend WithEvents chkHasSubCompanies As CheckBox
    Friend WithEvents cboOtherCompanies As ComboBox
    Friend WithEvents pnlMainHost As Panel
    Friend WithEvents pnlPreview As Panel
    Friend WithEvents pnlOptions As Panel
    Friend WithEvents pnlRecording As Panel
    Friend WithEvents panAudioOnly As Panel
    Friend WithEvents lblRecording As Label
    Friend WithEvents lblPaused As Label
    Friend WithEvents chkMaxRecordingLength As CheckBox
    Friend WithEvents cboMaxRecordingLength As ComboBox
    Friend WithEvents lblScheduleActive As Label
    Friend WithEvents pnlVUMeter As Panel
    Friend WithEvents trkVUGain As TrackBar
    Friend WithEvents chkAudioOnly As CheckBox
    Friend WithEvents chkAudioBoost As CheckBox
    Friend WithEvents chkAudioMonitor As CheckBox
    Friend WithEvents cbIncreaseEncodeVUSpeed As CheckBox
    Friend WithEvents rbVideoQuality0 As RadioButton
    Friend WithEvents rbVideoQuality1 As RadioButton
    Friend WithEvents rbVideoQuality2 As RadioButton
    Friend WithEvents rbAudioQuality0 As RadioButton
    Friend WithEvents rbAudioQuality1 As RadioButton
    Friend WithEvents rbAudioQuality2 As RadioButton
    Friend WithEvents pnlBottomCornerLogo As Panel
    Friend WithEvents pictureboxBottomCornerLogo As PictureBox
    Friend WithEvents lblBottomCornerLogoName As Label
    Friend WithEvents pnlBottomCornerLogoMargin As Panel
    Friend WithEvents pnlSingleSource As Panel
    Friend WithEvents ddVideoSources0 As CustomComboBox
    Friend WithEvents txtDirectory0 As TextBox
    Friend WithEvents btnChangeDirectory0 As CustomButton
    Friend WithEvents ddPreviewSettings0 As CustomComboBox
    Friend WithEvents ddPreviewSizes0 As CustomComboBox
    Friend WithEvents pnlSourceInput2 As Panel
    Friend WithEvents ddVideoSources1 As CustomComboBox
    Friend WithEvents txtDirectory1 As TextBox
    Friend WithEvents btnChangeDirectory1 As CustomButton
    Friend WithEvents pnlSourceOutput2 As Panel
    Friend WithEvents ddPreviewSettings1 As CustomComboBox
    Friend WithEvents ddPreviewSizes1 As CustomComboBox
    Friend WithEvents rbSingleSource As RadioButton
    Friend WithEvents rbDualSource As RadioButton
    Friend WithEvents rbSingleLink As RadioButton
    Friend WithEvents rbDualLink As RadioButton
    Friend WithEvents cboAudioDevice As ComboBox
    Friend WithEvents txtStreamName As TextBox
    Friend WithEvents rbOption1 As RadioButton
    Friend WithEvents rbOption2 As RadioButton
    Friend WithEvents rbOption3 As RadioButton
    Friend WithEvents rbOption4 As RadioButton
    Friend WithEvents rbOption5 As RadioButton
    Friend WithEvents rbOption6 As RadioButton
    Friend WithEvents pnlSingleLink As Panel
    Friend WithEvents cboLivestream1 As CustomComboBox
    Friend WithEvents pnlLink2Input As Panel
    Friend WithEvents cboLivestream2 As CustomComboBox
    Friend WithEvents pnlLink2Output As Panel
    Friend WithEvents cboBitrate As ComboBox
    Friend WithEvents cboBitrate2 As ComboBox
    Friend WithEvents cboVideoLayout1 As ComboBox
    Friend WithEvents cboVideoLayout2 As ComboBox
    Friend WithEvents cboPlayerSkin1 As ComboBox
    Friend WithEvents cboPlayerSkin2 As ComboBox
    Friend WithEvents cboPlayerOption1 As ComboBox
    Friend WithEvents cboPlayerOption2 As ComboBox
    Friend WithEvents cboLanguage As ComboBox
    Friend WithEvents cboRecordMode As ComboBox
    Friend WithEvents cboAudioChannels As ComboBox
    Friend WithEvents cboMonitoringScreen As ComboBox
    Friend WithEvents cboSecondaryScreen As ComboBox
    Friend WithEvents chkDisableDynamicStreaming As CheckBox
    Friend WithEvents chkUseInternalServer As CheckBox
    Friend WithEvents txtReceiverAppName As TextBox
    Friend WithEvents chkWebsiteSettings As CheckBox
    Friend WithEvents chkTwitterSettings As CheckBox
    Friend WithEvents grpRecordingParameters As GroupBox
    Friend WithEvents lblChannel As Label
    Friend WithEvents txtChannel As TextBox
    Friend WithEvents lblAccount1StreamKey As Label
    Friend WithEvents txtFbStreamKey1 As TextBox
    Friend WithEvents lblParamTitle As Label
    Friend WithEvents txtParamTitle As TextBox
    Friend WithEvents cboAddPermission As ComboBox
    Friend WithEvents cboAllowedAdditions As ComboBox
    Friend WithEvents pnlScheduleHost As Panel
    Friend WithEvents calPlanning As MonthCalendar
    Friend WithEvents cboStartHour As ComboBox
    Friend WithEvents cboEndHour As ComboBox
    Friend WithEvents pnlPlanning As Panel
    Friend WithEvents pnlScheduleList As Panel
    Friend WithEvents pnlPlanEditorFrame As Panel
    Friend WithEvents grpPlanEditor As GroupBox
    Friend WithEvents lblPlanEditorTitle As Label
    Friend WithEvents txtPlanDiffHour As TextBox
    Friend WithEvents txtPlanName As TextBox
    Friend WithEvents pnlPlanDetails As Panel
    Friend WithEvents colToken As DataGridViewTextBoxColumn
    Friend WithEvents colTokenExpires As DataGridViewTextBoxColumn
    Friend WithEvents colMoveProgress As DataGridViewTextBoxColumn
    Friend WithEvents colInfo As DataGridViewTextBoxColumn
    Friend WithEvents colLink As DataGridViewLinkColumn
    Friend WithEvents colID As DataGridViewTextBoxColumn
    Friend WithEvents colMP4 As DataGridViewLinkColumn
    Friend WithEvents colPVR As DataGridViewLinkColumn
    Friend WithEvents colMP4FH As DataGridViewLinkColumn
    Friend WithEvents colMove As DataGridViewLinkColumn
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.tmrMain = New Timer(Me.components)
        Me.tmrEncode = New Timer(Me.components)
        Me.tmrEncodeTest = New Timer(Me.components)
        Me.tmrSignout = New Timer(Me.components)
        Me.frmMonitoringDisplay = New Form()
        Me.frmSecondaryDisplay = New Form()
        Me.pnlMain = New Panel()
        Me.pnlSetup = New Panel()
        Me.pnlError = New Panel()
        Me.pnlHeader = New Panel()
        Me.MenuStrip1 = New MenuStrip()
        Me.StatusStrip1 = New StatusStrip()
        Me.SettingsToolStrip = New ToolStripMenuItem()
        Me.mnuAutoStart = New ToolStripMenuItem()
        Me.mnuSendErrorReports = New ToolStripMenuItem()
        Me.mnuSyncReliveList = New ToolStripMenuItem()
        Me.mnuEncoderQuality = New ToolStripMenuItem()
        Me.mnuEncoderQuality1 = New ToolStripMenuItem()
        Me.mnuEncoderQuality2 = New ToolStripMenuItem()
        Me.mnuEncoderQuality3 = New ToolStripMenuItem()
        Me.mi_Logout = New ToolStripMenuItem()
        Me.AdvancedToolStrip = New ToolStripMenuItem()
        Me.mnuSkipComponentCheck = New ToolStripMenuItem()
        Me.mnuMonitoringDisplay = New ToolStripMenuItem()
        Me.mnuSecondaryDisplay = New ToolStripMenuItem()
        Me.tscboDevices = New ToolStripComboBox()
        Me.HelpToolStripMenuItem = New ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New ToolStripMenuItem()
        Me.tsProgressBar = New ToolStripProgressBar()
        Me.Image1 = New PictureBox()
        Me.lblHeader = New Label()
        Me.lblSectionStatus = New Label()
        Me.lblOwner = New Label()
        Me.lblVersion = New Label()
        Me.picLoading = New PictureBox()
        Me.Label3 = New Label()
        Me.btnReload = New CustomButton()
        Me.grbServerSettings = New GroupBox()
        Me.cboProtocol = New CustomComboBox()
        Me.txtServerAddress = New TextBox()
        Me.chkUseProxy = New CheckBox()
        Me.chkUseSystemProxy = New CheckBox()
        Me.txtProxyHost = New TextBox()
        Me.txtProxyPort = New TextBox()
        Me.txtProxyUser = New TextBox()
        Me.txtProxyPassword = New TextBox()
        Me.txtProxyDomain = New TextBox()
        Me.btnStart = New CustomButton()
        Me.tabMain = New TabControl()
        Me.pnlLogin = New Panel()
        Me.Panel7 = New Panel()
        Me.grbEncodingManagerCommands = New GroupBox()
        Me.flpButtons = New FlowLayoutPanel()
        Me.btnStartRecording = New CustomButton()
        Me.btnRecordStop = New CustomButton()
        Me.btnStartPreview = New CustomButton()
        Me.btnSources = New CustomButton()
        Me.btnSettings = New CustomButton()
        Me.btnAdvanced = New CustomButton()
        Me.btnSchedule = New CustomButton()
        Me.btnScheduleToggle = New CustomButton()
        Me.btnTest = New CustomButton()
        Me.btnLogs = New CustomButton()
        Me.btnFolder = New CustomButton()
        Me.btnUpdate = New CustomButton()
        Me.btnPublish = New CustomButton()
        Me.WebView21 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.grbSectionSpecifics = New GroupBox()
        Me.chkAutoLogin = New CheckBox()
        Me.chkHasSubCompanies = New CheckBox()
        Me.cboOtherCompanies = New ComboBox()
        Me.tp_Details = New TabPage()
        Me.tp_Video1 = New TabPage()
        Me.tp_Video2 = New TabPage()
        Me.tp_Misc = New TabPage()
        Me.tp_Scheduler = New TabPage()
        Me.tp_Publish = New TabPage()
        Me.tp_Categories = New TabPage()
        Me.pnlMainHost = New Panel()
        Me.pnlPreview = New Panel()
        Me.pnlOptions = New Panel()
        Me.pnlRecording = New Panel()
        Me.panVideoPreviewLeft0 = New Panel()
        Me.panVideoPreviewLeft1 = New Panel()
        Me.panPreviewVideoPaused0 = New Panel()
        Me.panAudioOnly = New Panel()
        Me.lblRecording = New Label()
        Me.lblPaused = New Label()
        Me.lblEncodingTimeElapsed = New Label()
        Me.lblTmp = New Label()
        Me.chkMaxRecordingLength = New CheckBox()
        Me.cboMaxRecordingLength = New ComboBox()
        Me.chkLiveBroadcast = New CheckBox()
        Me.chkRecordMeeting = New CheckBox()
        Me.lblScheduleActive = New Label()
        Me.pnlVUMeter = New Panel()
        Me.picVULeftPeak = New PictureBox()
        Me.picVULeft = New PictureBox()
        Me.picVURightPeak = New PictureBox()
        Me.picVURight = New PictureBox()
        Me.trkVUGain = New TrackBar()
        Me.chkAudioOnly = New CheckBox()
        Me.chkAudioBoost = New CheckBox()
        Me.chkAudioMonitor = New CheckBox()
        Me.cbIncreaseEncodeVUSpeed = New CheckBox()
        Me.Panel1 = New Panel()
        Me.Panel2 = New Panel()
        Me.rbVideoQuality0 = New RadioButton()
        Me.rbVideoQuality1 = New RadioButton()
        Me.rbVideoQuality2 = New RadioButton()
        Me.rbAudioQuality0 = New RadioButton()
        Me.rbAudioQuality1 = New RadioButton()
        Me.rbAudioQuality2 = New RadioButton()
        Me.pnlBottomCornerLogo = New Panel()
        Me.pictureboxBottomCornerLogo = New PictureBox()
        Me.lblBottomCornerLogoName = New Label()
        Me.pnlBottomCornerLogoMargin = New Panel()
        Me.pnlSingleSource = New Panel()
        Me.ddVideoSources0 = New CustomComboBox()
        Me.txtDirectory0 = New TextBox()
        Me.btnChangeDirectory0 = New CustomButton()
        Me.ddPreviewSettings0 = New CustomComboBox()
        Me.ddPreviewSizes0 = New CustomComboBox()
        Me.pnlSourceInput2 = New Panel()
        Me.ddVideoSources1 = New CustomComboBox()
        Me.txtDirectory1 = New TextBox()
        Me.btnChangeDirectory1 = New CustomButton()
        Me.pnlSourceOutput2 = New Panel()
        Me.ddPreviewSettings1 = New CustomComboBox()
        Me.ddPreviewSizes1 = New CustomComboBox()
        Me.Panel3 = New Panel()
        Me.rbSingleSource = New RadioButton()
        Me.rbDualSource = New RadioButton()
        Me.Panel5 = New Panel()
        Me.rbSingleLink = New RadioButton()
        Me.rbDualLink = New RadioButton()
        Me.cboAudioDevice = New ComboBox()
        Me.txtStreamName = New TextBox()
        Me.Panel4 = New Panel()
        Me.rbOption1 = New RadioButton()
        Me.rbOption2 = New RadioButton()
        Me.rbOption3 = New RadioButton()
        Me.rbOption4 = New RadioButton()
        Me.rbOption5 = New RadioButton()
        Me.rbOption6 = New RadioButton()
        Me.pnlSingleLink = New Panel()
        Me.cboLivestream1 = New CustomComboBox()
        Me.pnlLink2Input = New Panel()
        Me.cboLivestream2 = New CustomComboBox()
        Me.pnlLink2Output = New Panel()
        Me.lblVideoQuality1Overlay = New Label()
        Me.cboVideoQuality1 = New CustomComboBox()
        Me.lblVideoQuality1Info = New Label()
        Me.lblVideoQuality2Overlay = New Label()
        Me.cboVideoQuality2 = New CustomComboBox()
        Me.lblVideoQuality2Info = New Label()
        Me.lblAudioQualityOverlay = New Label()
        Me.cboAudioQuality = New CustomComboBox()
        Me.lblAudioQualityInfo = New Label()
        Me.cboBitrate = New ComboBox()
        Me.cboBitrate2 = New ComboBox()
        Me.cboVideoLayout1 = New ComboBox()
        Me.cboVideoLayout2 = New ComboBox()
        Me.cboPlayerSkin1 = New ComboBox()
        Me.cboPlayerSkin2 = New ComboBox()
        Me.cboPlayerOption1 = New ComboBox()
        Me.cboPlayerOption2 = New ComboBox()
        Me.cboLanguage = New ComboBox()
        Me.cboRecordMode = New ComboBox()
        Me.cboAudioChannels = New ComboBox()
        Me.cboMonitoringScreen = New ComboBox()
        Me.cboSecondaryScreen = New ComboBox()
        Me.chkDisableDynamicStreaming = New CheckBox()
        Me.chkUseInternalServer = New CheckBox()
        Me.txtReceiverAppName = New TextBox()
        Me.chkWebsiteSettings = New CheckBox()
        Me.chkTwitterSettings = New CheckBox()
        Me.tbAudioSyncAdjustment = New TextBox()
        Me.grpRecordingParameters = New GroupBox()
        Me.lblChannel = New Label()
        Me.txtChannel = New TextBox()
        Me.lblAccount1StreamKey = New Label()
        Me.txtFbStreamKey1 = New TextBox()
        Me.lblParamTitle = New Label()
        Me.txtParamTitle = New TextBox()
        Me.cboAddPermission = New ComboBox()
        Me.cboAllowedAdditions = New ComboBox()
        Me.pnlScheduleHost = New Panel()
        Me.calPlanning = New MonthCalendar()
        Me.cboStartHour = New ComboBox()
        Me.cboEndHour = New ComboBox()
        Me.pnlPlanning = New Panel()
        Me.pnlScheduleList = New Panel()
        Me.pnlPlanEditorFrame = New Panel()
        Me.monScheduleGrid = New DataGridView()
        Me.colScheduleId = New DataGridViewTextBoxColumn()
        Me.colScheduleName = New DataGridViewTextBoxColumn()
        Me.colScheduleHour = New DataGridViewTextBoxColumn()
        Me.colScheduleDiffHour = New DataGridViewTextBoxColumn()
        Me.colScheduleState = New DataGridViewTextBoxColumn()
        Me.colBtnEdit = New DataGridViewLinkColumn()
        Me.colBtnDelete = New DataGridViewLinkColumn()
        Me.Panel6 = New Panel()
        Me.grpPlanEditor = New GroupBox()
        Me.lblPlanEditorTitle = New Label()
        Me.monMainCalendar = New MonthCalendar()
        Me.cboPlanHour = New CustomComboBox()
        Me.cboPlanMinute = New CustomComboBox()
        Me.txtPlanDiffHour = New TextBox()
        Me.txtPlanName = New TextBox()
        Me.pnlPlanDetails = New Panel()
        Me.lblViewSelectedDateHour = New Label()
        Me.txtEditedRowIndex = New TextBox()
        Me.dgvListView = New DataGridView()
        Me.colSelect = New DataGridViewCheckBoxColumn()
        Me.colStatus = New DataGridViewTextBoxColumn()
        Me.colToken = New DataGridViewTextBoxColumn()
        Me.colTokenExpires = New DataGridViewTextBoxColumn()
        Me.colMoveProgress = New DataGridViewTextBoxColumn()
        Me.colUploadProgress = New DataGridViewTextBoxColumn()
        Me.colDataFile = New DataGridViewTextBoxColumn()
        Me.colMP4File = New DataGridViewTextBoxColumn()
        Me.colAudioFile = New DataGridViewTextBoxColumn()
        Me.colView = New DataGridViewLinkColumn()
        Me.colDelete = New DataGridViewLinkColumn()
        Me.colInfo = New DataGridViewTextBoxColumn()
        Me.colLink = New DataGridViewLinkColumn()
        Me.colID = New DataGridViewTextBoxColumn()
        Me.colMP4 = New DataGridViewLinkColumn()
        Me.colPVR = New DataGridViewLinkColumn()
        Me.colMP4FH = New DataGridViewLinkColumn()
        Me.colMove = New DataGridViewLinkColumn()
        Me.TreeView1 = New TreeView()
        Me.pnlMain.SuspendLayout()
        Me.pnlSetup.SuspendLayout()
        Me.pnlError.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbServerSettings.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.pnlLogin.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.grbEncodingManagerCommands.SuspendLayout()
        Me.flpButtons.SuspendLayout()
        Me.grbSectionSpecifics.SuspendLayout()
        Me.tp_Details.SuspendLayout()
        Me.tp_Video1.SuspendLayout()
        Me.tp_Video2.SuspendLayout()
        Me.tp_Misc.SuspendLayout()
        Me.tp_Scheduler.SuspendLayout()
        Me.tp_Publish.SuspendLayout()
        Me.tp_Categories.SuspendLayout()
        Me.pnlMainHost.SuspendLayout()
        Me.pnlPreview.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        Me.pnlRecording.SuspendLayout()
        Me.panVideoPreviewLeft0.SuspendLayout()
        Me.panVideoPreviewLeft1.SuspendLayout()
        Me.panPreviewVideoPaused0.SuspendLayout()
        Me.panAudioOnly.SuspendLayout()
        Me.pnlVUMeter.SuspendLayout()
        CType(Me.picVULeftPeak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVULeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVURightPeak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVURight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVUGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlBottomCornerLogo.SuspendLayout()
        CType(Me.pictureboxBottomCornerLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottomCornerLogoMargin.SuspendLayout()
        Me.pnlSingleSource.SuspendLayout()
        Me.pnlSourceInput2.SuspendLayout()
        Me.pnlSourceOutput2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlSingleLink.SuspendLayout()
        Me.pnlLink2Input.SuspendLayout()
        Me.pnlLink2Output.SuspendLayout()
        Me.grpRecordingParameters.SuspendLayout()
        Me.pnlScheduleHost.SuspendLayout()
        Me.pnlPlanning.SuspendLayout()
        Me.pnlScheduleList.SuspendLayout()
        Me.pnlPlanEditorFrame.SuspendLayout()
        CType(Me.monScheduleGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.grpPlanEditor.SuspendLayout()
        Me.pnlPlanDetails.SuspendLayout()
        CType(Me.dgvListView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'tmrMain
        '
        Me.tmrMain.Interval = 1000
        '
        'tmrEncode
        '
        Me.tmrEncode.Interval = 1000
        '
        'tmrEncodeTest
        '
        Me.tmrEncodeTest.Interval = 30000
        '
        'tmrSignout
        '
        Me.tmrSignout.Interval = 500
        '
        'frmMonitoringDisplay
        '
        Me.frmMonitoringDisplay.ShowInTaskbar = False
        Me.frmMonitoringDisplay.Name = "frmMonitoringDisplay"
        Me.frmMonitoringDisplay.Text = "Écran de contrôle"
        '
        'frmSecondaryDisplay
        '
        Me.frmSecondaryDisplay.ShowInTaskbar = False
        Me.frmSecondaryDisplay.Name = "frmSecondaryDisplay"
        Me.frmSecondaryDisplay.Text = "Écran secondaire"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.tabMain)
        Me.pnlMain.Controls.Add(Me.pnlLogin)
        Me.pnlMain.Controls.Add(Me.Panel7)
        Me.pnlMain.Visible = False
        Me.pnlMain.Dock = DockStyle.Fill
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New Size(1000, 594)
        '
        'pnlSetup
        '
        Me.pnlSetup.Controls.Add(Me.grbServerSettings)
        Me.pnlSetup.Controls.Add(Me.btnStart)
        Me.pnlSetup.Visible = False
        Me.pnlSetup.Dock = DockStyle.Left
        Me.pnlSetup.Name = "pnlSetup"
        Me.pnlSetup.Size = New Size(300, 500)
        '
        'pnlError
        '
        Me.pnlError.Controls.Add(Me.Label3)
        Me.pnlError.Controls.Add(Me.btnReload)
        Me.pnlError.Visible = False
        Me.pnlError.Dock = DockStyle.Top
        Me.pnlError.Name = "pnlError"
        Me.pnlError.Size = New Size(1000, 34)
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.Image1)
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Controls.Add(Me.lblSectionStatus)
        Me.pnlHeader.Controls.Add(Me.lblOwner)
        Me.pnlHeader.Controls.Add(Me.lblVersion)
        Me.pnlHeader.Controls.Add(Me.picLoading)
        Me.pnlHeader.Dock = DockStyle.Top
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New Size(1000, 48)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.SettingsToolStrip, Me.AdvancedToolStrip, Me.HelpToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip1.Location = New Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New Size(1000, 24)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.tsProgressBar})
        Me.StatusStrip1.Location = New Point(0, 678)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New Size(1000, 22)
        '
        'SettingsToolStrip
        '
        Me.SettingsToolStrip.DropDownItems.AddRange(New ToolStripItem() {Me.mnuAutoStart, Me.mnuSendErrorReports, Me.mnuSyncReliveList, Me.mnuEncoderQuality, Me.mi_Logout})
        Me.SettingsToolStrip.Name = "SettingsToolStrip"
        Me.SettingsToolStrip.Text = "&Paramètres"
        '
        'mi_Logout
        '
        Me.mi_Logout.Name = "mi_Logout"
        Me.mi_Logout.Text = "Se déconnecter"
        '
        'mnuAutoStart
        '
        Me.mnuAutoStart.CheckOnClick = True
        Me.mnuAutoStart.Name = "mnuAutoStart"
        Me.mnuAutoStart.Tag = "AutoStart"
        Me.mnuAutoStart.Text = "Démarrage automatique"
        '
        'mnuSendErrorReports
        '
        Me.mnuSendErrorReports.Checked = True
        Me.mnuSendErrorReports.CheckOnClick = True
        Me.mnuSendErrorReports.CheckState = CheckState.Checked
        Me.mnuSendErrorReports.Name = "mnuSendErrorReports"
        Me.mnuSendErrorReports.Tag = "SendErrorReports"
        Me.mnuSendErrorReports.Text = "Envoyer les rapports d'erreur"
        '
        'mnuSyncReliveList
        '
        Me.mnuSyncReliveList.CheckOnClick = True
        Me.mnuSyncReliveList.Name = "mnuSyncReliveList"
        Me.mnuSyncReliveList.Tag = "SyncReliveList"
        Me.mnuSyncReliveList.Text = "Synchroniser les listes"
        '
        'mnuEncoderQuality
        '
        Me.mnuEncoderQuality.DropDownItems.AddRange(New ToolStripItem() {Me.mnuEncoderQuality1, Me.mnuEncoderQuality2, Me.mnuEncoderQuality3})
        Me.mnuEncoderQuality.Name = "mnuEncoderQuality"
        Me.mnuEncoderQuality.Text = "Qualité de l'encodeur"
        '
        'mnuEncoderQuality1
        '
        Me.mnuEncoderQuality1.CheckOnClick = True
        Me.mnuEncoderQuality1.Name = "mnuEncoderQuality1"
        Me.mnuEncoderQuality1.Tag = "1"
        Me.mnuEncoderQuality1.Text = "Rapide"
        '
        'mnuEncoderQuality2
        '
        Me.mnuEncoderQuality2.CheckOnClick = True
        Me.mnuEncoderQuality2.Name = "mnuEncoderQuality2"
        Me.mnuEncoderQuality2.Tag = "2"
        Me.mnuEncoderQuality2.Text = "Normale"
        '
        'mnuEncoderQuality3
        '
        Me.mnuEncoderQuality3.CheckOnClick = True
        Me.mnuEncoderQuality3.Name = "mnuEncoderQuality3"
        Me.mnuEncoderQuality3.Tag = "3"
        Me.mnuEncoderQuality3.Text = "Haute"
        '
        'AdvancedToolStrip
        '
        Me.AdvancedToolStrip.DropDownItems.AddRange(New ToolStripItem() {Me.mnuSkipComponentCheck, Me.mnuMonitoringDisplay, Me.mnuSecondaryDisplay, Me.tscboDevices})
        Me.AdvancedToolStrip.Name = "AdvancedToolStrip"
        Me.AdvancedToolStrip.Text = "&Avancé"
        '
        'mnuSkipComponentCheck
        '
        Me.mnuSkipComponentCheck.CheckOnClick = True
        Me.mnuSkipComponentCheck.Name = "mnuSkipComponentCheck"
        Me.mnuSkipComponentCheck.Tag = "SkipComponentCheck"
        Me.mnuSkipComponentCheck.Text = "Ne pas vérifier les composants"
        '
        'mnuMonitoringDisplay
        '
        Me.mnuMonitoringDisplay.Name = "mnuMonitoringDisplay"
        Me.mnuMonitoringDisplay.Text = "Écran de contrôle"
        '
        'mnuSecondaryDisplay
        '
        Me.mnuSecondaryDisplay.Name = "mnuSecondaryDisplay"
        Me.mnuSecondaryDisplay.Text = "Écran secondaire"
        '
        'tscboDevices
        '
        Me.tscboDevices.DropDownStyle = ComboBoxStyle.DropDownList
        Me.tscboDevices.Name = "tscboDevices"
        Me.tscboDevices.Size = New Size(200, 23)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&Aide"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "&Quitter"
        '
        'tsProgressBar
        '
        Me.tsProgressBar.Visible = False
        Me.tsProgressBar.Name = "tsProgressBar"
        Me.tsProgressBar.Size = New Size(200, 16)
        '
        'Image1
        '
        Me.Image1.Location = New Point(4, 4)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New Size(120, 40)
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New Font("Microsoft Sans Serif", 12.0!, FontStyle.Bold)
        Me.lblHeader.Location = New Point(130, 4)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Text = "SynoNor"
        '
        'lblSectionStatus
        '
        Me.lblSectionStatus.AutoSize = True
        Me.lblSectionStatus.Visible = False
        Me.lblSectionStatus.Location = New Point(130, 28)
        Me.lblSectionStatus.Name = "lblSectionStatus"
        Me.lblSectionStatus.Text = ""
        '
        'lblOwner
        '
        Me.lblOwner.AutoSize = True
        Me.lblOwner.Location = New Point(500, 6)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Text = ""
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New Point(500, 28)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Text = ""
        '
        'picLoading
        '
        Me.picLoading.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.picLoading.Location = New Point(956, 8)
        Me.picLoading.Name = "picLoading"
        Me.picLoading.Size = New Size(32, 32)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New Point(10, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Le serveur a renvoyé une erreur."
        '
        'btnReload
        '
        Me.btnReload.Location = New Point(300, 4)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New Size(100, 26)
        Me.btnReload.Text = "Recharger"
        '
        'grbServerSettings
        '
        Me.grbServerSettings.Controls.Add(Me.cboProtocol)
        Me.grbServerSettings.Controls.Add(Me.txtServerAddress)
        Me.grbServerSettings.Controls.Add(Me.chkUseProxy)
        Me.grbServerSettings.Controls.Add(Me.chkUseSystemProxy)
        Me.grbServerSettings.Controls.Add(Me.txtProxyHost)
        Me.grbServerSettings.Controls.Add(Me.txtProxyPort)
        Me.grbServerSettings.Controls.Add(Me.txtProxyUser)
        Me.grbServerSettings.Controls.Add(Me.txtProxyPassword)
        Me.grbServerSettings.Controls.Add(Me.txtProxyDomain)
        Me.grbServerSettings.Dock = DockStyle.Top
        Me.grbServerSettings.Name = "grbServerSettings"
        Me.grbServerSettings.Size = New Size(300, 180)
        Me.grbServerSettings.Text = "Serveur"
        '
        'cboProtocol
        '
        Me.cboProtocol.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboProtocol.Items.AddRange(New Object() {"http://", "https://"})
        Me.cboProtocol.SelectedIndex = 0
        Me.cboProtocol.Location = New Point(10, 22)
        Me.cboProtocol.Name = "cboProtocol"
        Me.cboProtocol.Size = New Size(80, 21)
        '
        'txtServerAddress
        '
        Me.txtServerAddress.Location = New Point(95, 22)
        Me.txtServerAddress.Name = "txtServerAddress"
        Me.txtServerAddress.Size = New Size(195, 20)
        '
        'chkUseProxy
        '
        Me.chkUseProxy.AutoSize = True
        Me.chkUseProxy.Location = New Point(10, 52)
        Me.chkUseProxy.Name = "chkUseProxy"
        Me.chkUseProxy.Text = "Proxy"
        '
        'chkUseSystemProxy
        '
        Me.chkUseSystemProxy.AutoSize = True
        Me.chkUseSystemProxy.Location = New Point(120, 52)
        Me.chkUseSystemProxy.Name = "chkUseSystemProxy"
        Me.chkUseSystemProxy.Text = "Proxy du système"
        '
        'txtProxyHost
        '
        Me.txtProxyHost.Location = New Point(10, 80)
        Me.txtProxyHost.Name = "txtProxyHost"
        Me.txtProxyHost.Size = New Size(185, 20)
        '
        'txtProxyPort
        '
        Me.txtProxyPort.Location = New Point(200, 80)
        Me.txtProxyPort.Name = "txtProxyPort"
        Me.txtProxyPort.Size = New Size(90, 20)
        '
        'txtProxyUser
        '
        Me.txtProxyUser.Location = New Point(10, 110)
        Me.txtProxyUser.Name = "txtProxyUser"
        Me.txtProxyUser.Size = New Size(135, 20)
        '
        'txtProxyPassword
        '
        Me.txtProxyPassword.UseSystemPasswordChar = True
        Me.txtProxyPassword.Location = New Point(150, 110)
        Me.txtProxyPassword.Name = "txtProxyPassword"
        Me.txtProxyPassword.Size = New Size(140, 20)
        '
        'txtProxyDomain
        '
        Me.txtProxyDomain.Location = New Point(10, 140)
        Me.txtProxyDomain.Name = "txtProxyDomain"
        Me.txtProxyDomain.Size = New Size(135, 20)
        '
        'btnStart
        '
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New Point(10, 190)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New Size(100, 26)
        Me.btnStart.Text = "Démarrer"
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tp_Details)
        Me.tabMain.Controls.Add(Me.tp_Video1)
        Me.tabMain.Controls.Add(Me.tp_Video2)
        Me.tabMain.Controls.Add(Me.tp_Misc)
        Me.tabMain.Controls.Add(Me.tp_Scheduler)
        Me.tabMain.Controls.Add(Me.tp_Publish)
        Me.tabMain.Controls.Add(Me.tp_Categories)
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Dock = DockStyle.Fill
        Me.tabMain.Name = "tabMain"
        Me.tabMain.Size = New Size(700, 454)
        '
        'pnlLogin
        '
        Me.pnlLogin.Controls.Add(Me.WebView21)
        Me.pnlLogin.Dock = DockStyle.Right
        Me.pnlLogin.Name = "pnlLogin"
        Me.pnlLogin.Size = New Size(300, 500)
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.grbEncodingManagerCommands)
        Me.Panel7.Controls.Add(Me.grbSectionSpecifics)
        Me.Panel7.Dock = DockStyle.Top
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New Size(1000, 140)
        '
        'grbEncodingManagerCommands
        '
        Me.grbEncodingManagerCommands.Controls.Add(Me.flpButtons)
        Me.grbEncodingManagerCommands.Dock = DockStyle.Fill
        Me.grbEncodingManagerCommands.Name = "grbEncodingManagerCommands"
        Me.grbEncodingManagerCommands.Text = "Commandes"
        '
        'flpButtons
        '
        Me.flpButtons.Controls.Add(Me.btnStartRecording)
        Me.flpButtons.Controls.Add(Me.btnRecordStop)
        Me.flpButtons.Controls.Add(Me.btnStartPreview)
        Me.flpButtons.Controls.Add(Me.btnSources)
        Me.flpButtons.Controls.Add(Me.btnSettings)
        Me.flpButtons.Controls.Add(Me.btnAdvanced)
        Me.flpButtons.Controls.Add(Me.btnSchedule)
        Me.flpButtons.Controls.Add(Me.btnScheduleToggle)
        Me.flpButtons.Controls.Add(Me.btnTest)
        Me.flpButtons.Controls.Add(Me.btnLogs)
        Me.flpButtons.Controls.Add(Me.btnFolder)
        Me.flpButtons.Controls.Add(Me.btnUpdate)
        Me.flpButtons.Controls.Add(Me.btnPublish)
        Me.flpButtons.Dock = DockStyle.Fill
        Me.flpButtons.Name = "flpButtons"
        '
        'btnStartRecording
        '
        Me.btnStartRecording.Name = "btnStartRecording"
        Me.btnStartRecording.Size = New Size(90, 26)
        Me.btnStartRecording.Text = "Enregistrer"
        '
        'btnRecordStop
        '
        Me.btnRecordStop.Name = "btnRecordStop"
        Me.btnRecordStop.Size = New Size(90, 26)
        Me.btnRecordStop.Text = "Arrêter"
        Me.btnRecordStop.Enabled = False
        '
        'btnStartPreview
        '
        Me.btnStartPreview.Name = "btnStartPreview"
        Me.btnStartPreview.Size = New Size(90, 26)
        Me.btnStartPreview.Text = "Aperçu"
        '
        'btnSources
        '
        Me.btnSources.Name = "btnSources"
        Me.btnSources.Size = New Size(90, 26)
        Me.btnSources.Text = "Sources"
        '
        'btnSettings
        '
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New Size(90, 26)
        Me.btnSettings.Text = "Paramètres"
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New Size(90, 26)
        Me.btnAdvanced.Text = "Avancé"
        '
        'btnSchedule
        '
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New Size(90, 26)
        Me.btnSchedule.Text = "Planning"
        '
        'btnScheduleToggle
        '
        Me.btnScheduleToggle.Name = "btnScheduleToggle"
        Me.btnScheduleToggle.Size = New Size(120, 26)
        Me.btnScheduleToggle.Text = "Activer le planning"
        '
        'btnTest
        '
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New Size(90, 26)
        Me.btnTest.Text = "Test"
        '
        'btnLogs
        '
        Me.btnLogs.Name = "btnLogs"
        Me.btnLogs.Size = New Size(90, 26)
        Me.btnLogs.Text = "Journaux"
        '
        'btnFolder
        '
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New Size(90, 26)
        Me.btnFolder.Text = "Dossier"
        '
        'btnUpdate
        '
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New Size(90, 26)
        Me.btnUpdate.Text = "Mise à jour"
        '
        'btnPublish
        '
        Me.btnPublish.Name = "btnPublish"
        Me.btnPublish.Size = New Size(90, 26)
        Me.btnPublish.Text = "str48895"
        '
        'WebView21
        '
        Me.WebView21.Dock = DockStyle.Fill
        Me.WebView21.Name = "WebView21"
        Me.WebView21.Size = New Size(300, 500)
        '
        'grbSectionSpecifics
        '
        Me.grbSectionSpecifics.Controls.Add(Me.chkAutoLogin)
        Me.grbSectionSpecifics.Controls.Add(Me.chkHasSubCompanies)
        Me.grbSectionSpecifics.Controls.Add(Me.cboOtherCompanies)
        Me.grbSectionSpecifics.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.grbSectionSpecifics.Dock = DockStyle.Right
        Me.grbSectionSpecifics.Name = "grbSectionSpecifics"
        Me.grbSectionSpecifics.Size = New Size(300, 140)
        Me.grbSectionSpecifics.Text = "Compte"
        '
        'chkAutoLogin
        '
        Me.chkAutoLogin.AutoSize = True
        Me.chkAutoLogin.Location = New Point(10, 20)
        Me.chkAutoLogin.Name = "chkAutoLogin"
        Me.chkAutoLogin.Text = "Connexion automatique"
        '
        'chkHasSubCompanies
        '
        Me.chkHasSubCompanies.AutoSize = True
        Me.chkHasSubCompanies.Location = New Point(10, 45)
        Me.chkHasSubCompanies.Name = "chkHasSubCompanies"
        Me.chkHasSubCompanies.Text = "Sociétés partenaires"
        '
        'cboOtherCompanies
        '
        Me.cboOtherCompanies.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboOtherCompanies.Location = New Point(10, 70)
        Me.cboOtherCompanies.Name = "cboOtherCompanies"
        Me.cboOtherCompanies.Size = New Size(280, 21)
        '
        'tp_Details
        '
        Me.tp_Details.Controls.Add(Me.pnlMainHost)
        Me.tp_Details.AutoScroll = True
        Me.tp_Details.UseVisualStyleBackColor = True
        Me.tp_Details.Name = "tp_Details"
        Me.tp_Details.Text = "Enregistrement"
        '
        'tp_Video1
        '
        Me.tp_Video1.Controls.Add(Me.pnlSingleSource)
        Me.tp_Video1.Controls.Add(Me.pnlSourceInput2)
        Me.tp_Video1.Controls.Add(Me.pnlSourceOutput2)
        Me.tp_Video1.Controls.Add(Me.Panel3)
        Me.tp_Video1.Controls.Add(Me.Panel5)
        Me.tp_Video1.Controls.Add(Me.cboAudioDevice)
        Me.tp_Video1.Controls.Add(Me.txtStreamName)
        Me.tp_Video1.Controls.Add(Me.Panel4)
        Me.tp_Video1.Controls.Add(Me.pnlSingleLink)
        Me.tp_Video1.Controls.Add(Me.pnlLink2Input)
        Me.tp_Video1.Controls.Add(Me.pnlLink2Output)
        Me.tp_Video1.AutoScroll = True
        Me.tp_Video1.UseVisualStyleBackColor = True
        Me.tp_Video1.Name = "tp_Video1"
        Me.tp_Video1.Text = "Sources"
        '
        'tp_Video2
        '
        Me.tp_Video2.Controls.Add(Me.lblVideoQuality1Overlay)
        Me.tp_Video2.Controls.Add(Me.cboVideoQuality1)
        Me.tp_Video2.Controls.Add(Me.lblVideoQuality1Info)
        Me.tp_Video2.Controls.Add(Me.lblVideoQuality2Overlay)
        Me.tp_Video2.Controls.Add(Me.cboVideoQuality2)
        Me.tp_Video2.Controls.Add(Me.lblVideoQuality2Info)
        Me.tp_Video2.Controls.Add(Me.lblAudioQualityOverlay)
        Me.tp_Video2.Controls.Add(Me.cboAudioQuality)
        Me.tp_Video2.Controls.Add(Me.lblAudioQualityInfo)
        Me.tp_Video2.Controls.Add(Me.cboBitrate)
        Me.tp_Video2.Controls.Add(Me.cboBitrate2)
        Me.tp_Video2.Controls.Add(Me.cboVideoLayout1)
        Me.tp_Video2.Controls.Add(Me.cboVideoLayout2)
        Me.tp_Video2.Controls.Add(Me.cboPlayerSkin1)
        Me.tp_Video2.Controls.Add(Me.cboPlayerSkin2)
        Me.tp_Video2.Controls.Add(Me.cboPlayerOption1)
        Me.tp_Video2.Controls.Add(Me.cboPlayerOption2)
        Me.tp_Video2.Controls.Add(Me.cboLanguage)
        Me.tp_Video2.Controls.Add(Me.cboRecordMode)
        Me.tp_Video2.Controls.Add(Me.cboAudioChannels)
        Me.tp_Video2.Controls.Add(Me.cboMonitoringScreen)
        Me.tp_Video2.Controls.Add(Me.cboSecondaryScreen)
        Me.tp_Video2.Controls.Add(Me.chkDisableDynamicStreaming)
        Me.tp_Video2.Controls.Add(Me.chkUseInternalServer)
        Me.tp_Video2.Controls.Add(Me.txtReceiverAppName)
        Me.tp_Video2.Controls.Add(Me.chkWebsiteSettings)
        Me.tp_Video2.Controls.Add(Me.chkTwitterSettings)
        Me.tp_Video2.Controls.Add(Me.tbAudioSyncAdjustment)
        Me.tp_Video2.AutoScroll = True
        Me.tp_Video2.UseVisualStyleBackColor = True
        Me.tp_Video2.Name = "tp_Video2"
        Me.tp_Video2.Text = "Qualité"
        '
        'tp_Misc
        '
        Me.tp_Misc.Controls.Add(Me.grpRecordingParameters)
        Me.tp_Misc.AutoScroll = True
        Me.tp_Misc.UseVisualStyleBackColor = True
        Me.tp_Misc.Name = "tp_Misc"
        Me.tp_Misc.Text = "Paramètres"
        '
        'tp_Scheduler
        '
        Me.tp_Scheduler.Controls.Add(Me.pnlScheduleHost)
        Me.tp_Scheduler.AutoScroll = True
        Me.tp_Scheduler.UseVisualStyleBackColor = True
        Me.tp_Scheduler.Name = "tp_Scheduler"
        Me.tp_Scheduler.Size = New Size(692, 428)
        Me.tp_Scheduler.Text = "Planning"
        '
        'tp_Publish
        '
        Me.tp_Publish.Controls.Add(Me.dgvListView)
        Me.tp_Publish.AutoScroll = True
        Me.tp_Publish.UseVisualStyleBackColor = True
        Me.tp_Publish.Name = "tp_Publish"
        Me.tp_Publish.Text = "Publication"
        '
        'tp_Categories
        '
        Me.tp_Categories.Controls.Add(Me.TreeView1)
        Me.tp_Categories.AutoScroll = True
        Me.tp_Categories.UseVisualStyleBackColor = True
        Me.tp_Categories.Name = "tp_Categories"
        Me.tp_Categories.Text = "Catégories"
        '
        'pnlMainHost
        '
        Me.pnlMainHost.Controls.Add(Me.pnlPreview)
        Me.pnlMainHost.Controls.Add(Me.pnlOptions)
        Me.pnlMainHost.Controls.Add(Me.pnlRecording)
        Me.pnlMainHost.Dock = DockStyle.Fill
        Me.pnlMainHost.Name = "pnlMainHost"
        '
        'pnlPreview
        '
        Me.pnlPreview.Controls.Add(Me.panVideoPreviewLeft0)
        Me.pnlPreview.Controls.Add(Me.panVideoPreviewLeft1)
        Me.pnlPreview.Controls.Add(Me.panPreviewVideoPaused0)
        Me.pnlPreview.Controls.Add(Me.panAudioOnly)
        Me.pnlPreview.Controls.Add(Me.lblRecording)
        Me.pnlPreview.Controls.Add(Me.lblPaused)
        Me.pnlPreview.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        Me.pnlPreview.AutoScroll = True
        Me.pnlPreview.Dock = DockStyle.Fill
        Me.pnlPreview.Name = "pnlPreview"
        '
        'pnlOptions
        '
        Me.pnlOptions.Controls.Add(Me.chkAudioOnly)
        Me.pnlOptions.Controls.Add(Me.chkAudioBoost)
        Me.pnlOptions.Controls.Add(Me.chkAudioMonitor)
        Me.pnlOptions.Controls.Add(Me.cbIncreaseEncodeVUSpeed)
        Me.pnlOptions.Controls.Add(Me.Panel1)
        Me.pnlOptions.Controls.Add(Me.Panel2)
        Me.pnlOptions.Controls.Add(Me.pnlBottomCornerLogo)
        Me.pnlOptions.Dock = DockStyle.Right
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New Size(180, 300)
        '
        'pnlRecording
        '
        Me.pnlRecording.Controls.Add(Me.lblEncodingTimeElapsed)
        Me.pnlRecording.Controls.Add(Me.lblTmp)
        Me.pnlRecording.Controls.Add(Me.chkMaxRecordingLength)
        Me.pnlRecording.Controls.Add(Me.cboMaxRecordingLength)
        Me.pnlRecording.Controls.Add(Me.chkLiveBroadcast)
        Me.pnlRecording.Controls.Add(Me.chkRecordMeeting)
        Me.pnlRecording.Controls.Add(Me.lblScheduleActive)
        Me.pnlRecording.Controls.Add(Me.pnlVUMeter)
        Me.pnlRecording.Controls.Add(Me.trkVUGain)
        Me.pnlRecording.AutoScroll = True
        Me.pnlRecording.Dock = DockStyle.Bottom
        Me.pnlRecording.Name = "pnlRecording"
        Me.pnlRecording.Size = New Size(600, 110)
        '
        'panVideoPreviewLeft0
        '
        Me.panVideoPreviewLeft0.BackColor = Color.Black
        Me.panVideoPreviewLeft0.Location = New Point(10, 10)
        Me.panVideoPreviewLeft0.Name = "panVideoPreviewLeft0"
        Me.panVideoPreviewLeft0.Size = New Size(320, 180)
        '
        'panVideoPreviewLeft1
        '
        Me.panVideoPreviewLeft1.BackColor = Color.Black
        Me.panVideoPreviewLeft1.Location = New Point(340, 10)
        Me.panVideoPreviewLeft1.Name = "panVideoPreviewLeft1"
        Me.panVideoPreviewLeft1.Size = New Size(320, 180)
        '
        'panPreviewVideoPaused0
        '
        Me.panPreviewVideoPaused0.BackColor = Color.Black
        Me.panPreviewVideoPaused0.Location = New Point(10, 200)
        Me.panPreviewVideoPaused0.Name = "panPreviewVideoPaused0"
        Me.panPreviewVideoPaused0.Size = New Size(160, 90)
        '
        'panAudioOnly
        '
        Me.panAudioOnly.BackColor = Color.Black
        Me.panAudioOnly.Visible = False
        Me.panAudioOnly.Location = New Point(180, 200)
        Me.panAudioOnly.Name = "panAudioOnly"
        Me.panAudioOnly.Size = New Size(160, 90)
        '
        'lblRecording
        '
        Me.lblRecording.AutoSize = True
        Me.lblRecording.ForeColor = Color.Red
        Me.lblRecording.Visible = False
        Me.lblRecording.Location = New Point(350, 200)
        Me.lblRecording.Name = "lblRecording"
        Me.lblRecording.Text = "● REC"
        '
        'lblPaused
        '
        Me.lblPaused.AutoSize = True
        Me.lblPaused.Visible = False
        Me.lblPaused.Location = New Point(350, 225)
        Me.lblPaused.Name = "lblPaused"
        Me.lblPaused.Text = "PAUSE"
        '
        'lblEncodingTimeElapsed
        '
        Me.lblEncodingTimeElapsed.AutoSize = True
        Me.lblEncodingTimeElapsed.Font = New Font("Microsoft Sans Serif", 14.0!)
        Me.lblEncodingTimeElapsed.Location = New Point(10, 10)
        Me.lblEncodingTimeElapsed.Name = "lblEncodingTimeElapsed"
        Me.lblEncodingTimeElapsed.Text = "00:00:00"
        '
        'lblTmp
        '
        Me.lblTmp.AutoSize = True
        Me.lblTmp.Location = New Point(150, 14)
        Me.lblTmp.Name = "lblTmp"
        Me.lblTmp.Text = ""
        '
        'chkMaxRecordingLength
        '
        Me.chkMaxRecordingLength.AutoSize = True
        Me.chkMaxRecordingLength.Location = New Point(10, 45)
        Me.chkMaxRecordingLength.Name = "chkMaxRecordingLength"
        Me.chkMaxRecordingLength.Text = "Durée max. (min)"
        '
        'cboMaxRecordingLength
        '
        Me.cboMaxRecordingLength.DropDownStyle = ComboBoxStyle.DropDown
        Me.cboMaxRecordingLength.Items.AddRange(New Object() {"30", "60", "90", "120"})
        Me.cboMaxRecordingLength.Location = New Point(160, 43)
        Me.cboMaxRecordingLength.Name = "cboMaxRecordingLength"
        Me.cboMaxRecordingLength.Size = New Size(80, 21)
        '
        'chkLiveBroadcast
        '
        Me.chkLiveBroadcast.AutoSize = True
        Me.chkLiveBroadcast.Location = New Point(10, 75)
        Me.chkLiveBroadcast.Name = "chkLiveBroadcast"
        Me.chkLiveBroadcast.Text = "Diffusion en direct"
        '
        'chkRecordMeeting
        '
        Me.chkRecordMeeting.AutoSize = True
        Me.chkRecordMeeting.Location = New Point(160, 75)
        Me.chkRecordMeeting.Name = "chkRecordMeeting"
        Me.chkRecordMeeting.Text = "Enregistrer la réunion"
        '
        'lblScheduleActive
        '
        Me.lblScheduleActive.AutoSize = True
        Me.lblScheduleActive.Visible = False
        Me.lblScheduleActive.Location = New Point(10, 105)
        Me.lblScheduleActive.Name = "lblScheduleActive"
        Me.lblScheduleActive.Text = "Planning actif"
        '
        'pnlVUMeter
        '
        Me.pnlVUMeter.Controls.Add(Me.picVULeftPeak)
        Me.pnlVUMeter.Controls.Add(Me.picVULeft)
        Me.pnlVUMeter.Controls.Add(Me.picVURightPeak)
        Me.pnlVUMeter.Controls.Add(Me.picVURight)
        Me.pnlVUMeter.Location = New Point(330, 10)
        Me.pnlVUMeter.Name = "pnlVUMeter"
        Me.pnlVUMeter.Size = New Size(300, 40)
        '
        'picVULeftPeak
        '
        Me.picVULeftPeak.BackColor = Color.Red
        Me.picVULeftPeak.Location = New Point(0, 0)
        Me.picVULeftPeak.Name = "picVULeftPeak"
        Me.picVULeftPeak.Size = New Size(3, 18)
        '
        'picVULeft
        '
        Me.picVULeft.BackColor = Color.Lime
        Me.picVULeft.Location = New Point(0, 0)
        Me.picVULeft.Name = "picVULeft"
        Me.picVULeft.Size = New Size(300, 18)
        '
        'picVURightPeak
        '
        Me.picVURightPeak.BackColor = Color.Red
        Me.picVURightPeak.Location = New Point(0, 20)
        Me.picVURightPeak.Name = "picVURightPeak"
        Me.picVURightPeak.Size = New Size(3, 18)
        '
        'picVURight
        '
        Me.picVURight.BackColor = Color.Lime
        Me.picVURight.Location = New Point(0, 20)
        Me.picVURight.Name = "picVURight"
        Me.picVURight.Size = New Size(300, 18)
        '
        'trkVUGain
        '
        Me.trkVUGain.Maximum = 200
        Me.trkVUGain.Minimum = 1
        Me.trkVUGain.TickFrequency = 10
        Me.trkVUGain.Value = 100
        Me.trkVUGain.Location = New Point(330, 55)
        Me.trkVUGain.Name = "trkVUGain"
        Me.trkVUGain.Size = New Size(200, 45)
        '
        'chkAudioOnly
        '
        Me.chkAudioOnly.AutoSize = True
        Me.chkAudioOnly.Location = New Point(10, 10)
        Me.chkAudioOnly.Name = "chkAudioOnly"
        Me.chkAudioOnly.Text = "Audio seulement"
        '
        'chkAudioBoost
        '
        Me.chkAudioBoost.AutoSize = True
        Me.chkAudioBoost.Location = New Point(10, 35)
        Me.chkAudioBoost.Name = "chkAudioBoost"
        Me.chkAudioBoost.Text = "Amplifier le son"
        '
        'chkAudioMonitor
        '
        Me.chkAudioMonitor.AutoSize = True
        Me.chkAudioMonitor.Location = New Point(10, 60)
        Me.chkAudioMonitor.Name = "chkAudioMonitor"
        Me.chkAudioMonitor.Text = "Écouter le son"
        '
        'cbIncreaseEncodeVUSpeed
        '
        Me.cbIncreaseEncodeVUSpeed.AutoSize = True
        Me.cbIncreaseEncodeVUSpeed.Location = New Point(10, 85)
        Me.cbIncreaseEncodeVUSpeed.Name = "cbIncreaseEncodeVUSpeed"
        Me.cbIncreaseEncodeVUSpeed.Text = "Vumètre rapide"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbVideoQuality0)
        Me.Panel1.Controls.Add(Me.rbVideoQuality1)
        Me.Panel1.Controls.Add(Me.rbVideoQuality2)
        Me.Panel1.Location = New Point(10, 115)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New Size(160, 75)
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbAudioQuality0)
        Me.Panel2.Controls.Add(Me.rbAudioQuality1)
        Me.Panel2.Controls.Add(Me.rbAudioQuality2)
        Me.Panel2.Location = New Point(10, 195)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New Size(160, 75)
        '
        'rbVideoQuality0
        '
        Me.rbVideoQuality0.AutoSize = True
        Me.rbVideoQuality0.Location = New Point(0, 0)
        Me.rbVideoQuality0.Name = "rbVideoQuality0"
        Me.rbVideoQuality0.Text = "Vidéo basse"
        '
        'rbVideoQuality1
        '
        Me.rbVideoQuality1.AutoSize = True
        Me.rbVideoQuality1.Location = New Point(0, 25)
        Me.rbVideoQuality1.Name = "rbVideoQuality1"
        Me.rbVideoQuality1.Text = "Vidéo moyenne"
        '
        'rbVideoQuality2
        '
        Me.rbVideoQuality2.AutoSize = True
        Me.rbVideoQuality2.Location = New Point(0, 50)
        Me.rbVideoQuality2.Name = "rbVideoQuality2"
        Me.rbVideoQuality2.Text = "Vidéo haute"
        '
        'rbAudioQuality0
        '
        Me.rbAudioQuality0.AutoSize = True
        Me.rbAudioQuality0.Location = New Point(0, 0)
        Me.rbAudioQuality0.Name = "rbAudioQuality0"
        Me.rbAudioQuality0.Text = "Audio basse"
        '
        'rbAudioQuality1
        '
        Me.rbAudioQuality1.AutoSize = True
        Me.rbAudioQuality1.Location = New Point(0, 25)
        Me.rbAudioQuality1.Name = "rbAudioQuality1"
        Me.rbAudioQuality1.Text = "Audio moyenne"
        '
        'rbAudioQuality2
        '
        Me.rbAudioQuality2.AutoSize = True
        Me.rbAudioQuality2.Location = New Point(0, 50)
        Me.rbAudioQuality2.Name = "rbAudioQuality2"
        Me.rbAudioQuality2.Text = "Audio haute"
        '
        'pnlBottomCornerLogo
        '
        Me.pnlBottomCornerLogo.Controls.Add(Me.pictureboxBottomCornerLogo)
        Me.pnlBottomCornerLogo.Controls.Add(Me.lblBottomCornerLogoName)
        Me.pnlBottomCornerLogo.Controls.Add(Me.pnlBottomCornerLogoMargin)
        Me.pnlBottomCornerLogo.Dock = DockStyle.Bottom
        Me.pnlBottomCornerLogo.Name = "pnlBottomCornerLogo"
        Me.pnlBottomCornerLogo.Size = New Size(180, 40)
        '
        'pictureboxBottomCornerLogo
        '
        Me.pictureboxBottomCornerLogo.Location = New Point(90, 0)
        Me.pictureboxBottomCornerLogo.Name = "pictureboxBottomCornerLogo"
        Me.pictureboxBottomCornerLogo.Size = New Size(80, 40)
        '
        'lblBottomCornerLogoName
        '
        Me.lblBottomCornerLogoName.Location = New Point(0, 0)
        Me.lblBottomCornerLogoName.Name = "lblBottomCornerLogoName"
        Me.lblBottomCornerLogoName.Size = New Size(90, 40)
        Me.lblBottomCornerLogoName.Text = ""
        '
        'pnlBottomCornerLogoMargin
        '
        Me.pnlBottomCornerLogoMargin.Dock = DockStyle.Right
        Me.pnlBottomCornerLogoMargin.Name = "pnlBottomCornerLogoMargin"
        Me.pnlBottomCornerLogoMargin.Size = New Size(10, 40)
        '
        'pnlSingleSource
        '
        Me.pnlSingleSource.Controls.Add(Me.ddVideoSources0)
        Me.pnlSingleSource.Controls.Add(Me.txtDirectory0)
        Me.pnlSingleSource.Controls.Add(Me.btnChangeDirectory0)
        Me.pnlSingleSource.Controls.Add(Me.ddPreviewSettings0)
        Me.pnlSingleSource.Controls.Add(Me.ddPreviewSizes0)
        Me.pnlSingleSource.Location = New Point(10, 10)
        Me.pnlSingleSource.Name = "pnlSingleSource"
        Me.pnlSingleSource.Size = New Size(460, 60)
        '
        'ddVideoSources0
        '
        Me.ddVideoSources0.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ddVideoSources0.Location = New Point(0, 0)
        Me.ddVideoSources0.Name = "ddVideoSources0"
        Me.ddVideoSources0.Size = New Size(300, 21)
        '
        'txtDirectory0
        '
        Me.txtDirectory0.Location = New Point(305, 0)
        Me.txtDirectory0.Name = "txtDirectory0"
        Me.txtDirectory0.Size = New Size(120, 20)
        '
        'btnChangeDirectory0
        '
        Me.btnChangeDirectory0.Location = New Point(430, 0)
        Me.btnChangeDirectory0.Name = "btnChangeDirectory0"
        Me.btnChangeDirectory0.Size = New Size(28, 26)
        Me.btnChangeDirectory0.Text = "..."
        '
        'ddPreviewSettings0
        '
        Me.ddPreviewSettings0.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ddPreviewSettings0.Location = New Point(0, 30)
        Me.ddPreviewSettings0.Name = "ddPreviewSettings0"
        Me.ddPreviewSettings0.Size = New Size(145, 21)
        '
        'ddPreviewSizes0
        '
        Me.ddPreviewSizes0.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ddPreviewSizes0.Location = New Point(155, 30)
        Me.ddPreviewSizes0.Name = "ddPreviewSizes0"
        Me.ddPreviewSizes0.Size = New Size(145, 21)
        '
        'pnlSourceInput2
        '
        Me.pnlSourceInput2.Controls.Add(Me.ddVideoSources1)
        Me.pnlSourceInput2.Controls.Add(Me.txtDirectory1)
        Me.pnlSourceInput2.Controls.Add(Me.btnChangeDirectory1)
        Me.pnlSourceInput2.Location = New Point(10, 75)
        Me.pnlSourceInput2.Name = "pnlSourceInput2"
        Me.pnlSourceInput2.Size = New Size(460, 30)
        '
        'ddVideoSources1
        '
        Me.ddVideoSources1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ddVideoSources1.Location = New Point(0, 0)
        Me.ddVideoSources1.Name = "ddVideoSources1"
        Me.ddVideoSources1.Size = New Size(300, 21)
        '
        'txtDirectory1
        '
        Me.txtDirectory1.Location = New Point(305, 0)
        Me.txtDirectory1.Name = "txtDirectory1"
        Me.txtDirectory1.Size = New Size(120, 20)
        '
        'btnChangeDirectory1
        '
        Me.btnChangeDirectory1.Location = New Point(430, 0)
        Me.btnChangeDirectory1.Name = "btnChangeDirectory1"
        Me.btnChangeDirectory1.Size = New Size(28, 26)
        Me.btnChangeDirectory1.Text = "..."
        '
        'pnlSourceOutput2
        '
        Me.pnlSourceOutput2.Controls.Add(Me.ddPreviewSettings1)
        Me.pnlSourceOutput2.Controls.Add(Me.ddPreviewSizes1)
        Me.pnlSourceOutput2.Location = New Point(10, 110)
        Me.pnlSourceOutput2.Name = "pnlSourceOutput2"
        Me.pnlSourceOutput2.Size = New Size(460, 30)
        '
        'ddPreviewSettings1
        '
        Me.ddPreviewSettings1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ddPreviewSettings1.Location = New Point(0, 0)
        Me.ddPreviewSettings1.Name = "ddPreviewSettings1"
        Me.ddPreviewSettings1.Size = New Size(145, 21)
        '
        'ddPreviewSizes1
        '
        Me.ddPreviewSizes1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ddPreviewSizes1.Location = New Point(155, 0)
        Me.ddPreviewSizes1.Name = "ddPreviewSizes1"
        Me.ddPreviewSizes1.Size = New Size(145, 21)
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.rbSingleSource)
        Me.Panel3.Controls.Add(Me.rbDualSource)
        Me.Panel3.Location = New Point(480, 10)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New Size(200, 55)
        '
        'rbSingleSource
        '
        Me.rbSingleSource.AutoSize = True
        Me.rbSingleSource.Checked = True
        Me.rbSingleSource.Location = New Point(0, 0)
        Me.rbSingleSource.Name = "rbSingleSource"
        Me.rbSingleSource.Text = "Une source"
        '
        'rbDualSource
        '
        Me.rbDualSource.AutoSize = True
        Me.rbDualSource.Location = New Point(0, 25)
        Me.rbDualSource.Name = "rbDualSource"
        Me.rbDualSource.Text = "Deux sources"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.rbSingleLink)
        Me.Panel5.Controls.Add(Me.rbDualLink)
        Me.Panel5.Location = New Point(480, 75)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New Size(200, 55)
        '
        'rbSingleLink
        '
        Me.rbSingleLink.AutoSize = True
        Me.rbSingleLink.Checked = True
        Me.rbSingleLink.Location = New Point(0, 0)
        Me.rbSingleLink.Name = "rbSingleLink"
        Me.rbSingleLink.Text = "Un lien"
        '
        'rbDualLink
        '
        Me.rbDualLink.AutoSize = True
        Me.rbDualLink.Location = New Point(0, 25)
        Me.rbDualLink.Name = "rbDualLink"
        Me.rbDualLink.Text = "Deux liens"
        '
        'cboAudioDevice
        '
        Me.cboAudioDevice.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboAudioDevice.Location = New Point(10, 150)
        Me.cboAudioDevice.Name = "cboAudioDevice"
        Me.cboAudioDevice.Size = New Size(300, 21)
        '
        'txtStreamName
        '
        Me.txtStreamName.Location = New Point(320, 150)
        Me.txtStreamName.Name = "txtStreamName"
        Me.txtStreamName.Size = New Size(140, 20)
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.rbOption1)
        Me.Panel4.Controls.Add(Me.rbOption2)
        Me.Panel4.Controls.Add(Me.rbOption3)
        Me.Panel4.Controls.Add(Me.rbOption4)
        Me.Panel4.Controls.Add(Me.rbOption5)
        Me.Panel4.Controls.Add(Me.rbOption6)
        Me.Panel4.Location = New Point(10, 185)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New Size(460, 55)
        '
        'rbOption1
        '
        Me.rbOption1.AutoSize = True
        Me.rbOption1.Location = New Point(0, 0)
        Me.rbOption1.Name = "rbOption1"
        Me.rbOption1.Text = "Option 1"
        '
        'rbOption2
        '
        Me.rbOption2.AutoSize = True
        Me.rbOption2.Location = New Point(150, 0)
        Me.rbOption2.Name = "rbOption2"
        Me.rbOption2.Text = "Option 2"
        '
        'rbOption3
        '
        Me.rbOption3.AutoSize = True
        Me.rbOption3.Location = New Point(300, 0)
        Me.rbOption3.Name = "rbOption3"
        Me.rbOption3.Text = "Option 3"
        '
        'rbOption4
        '
        Me.rbOption4.AutoSize = True
        Me.rbOption4.Location = New Point(0, 25)
        Me.rbOption4.Name = "rbOption4"
        Me.rbOption4.Text = "Option 4"
        '
        'rbOption5
        '
        Me.rbOption5.AutoSize = True
        Me.rbOption5.Location = New Point(150, 25)
        Me.rbOption5.Name = "rbOption5"
        Me.rbOption5.Text = "Option 5"
        '
        'rbOption6
        '
        Me.rbOption6.AutoSize = True
        Me.rbOption6.Location = New Point(300, 25)
        Me.rbOption6.Name = "rbOption6"
        Me.rbOption6.Text = "Option 6"
        '
        'pnlSingleLink
        '
        Me.pnlSingleLink.Controls.Add(Me.cboLivestream1)
        Me.pnlSingleLink.Location = New Point(10, 250)
        Me.pnlSingleLink.Name = "pnlSingleLink"
        Me.pnlSingleLink.Size = New Size(460, 30)
        '
        'cboLivestream1
        '
        Me.cboLivestream1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboLivestream1.Location = New Point(0, 0)
        Me.cboLivestream1.Name = "cboLivestream1"
        Me.cboLivestream1.Size = New Size(300, 21)
        Me.cboLivestream1.Tag = "str24374"
        '
        'pnlLink2Input
        '
        Me.pnlLink2Input.Controls.Add(Me.cboLivestream2)
        Me.pnlLink2Input.Location = New Point(10, 285)
        Me.pnlLink2Input.Name = "pnlLink2Input"
        Me.pnlLink2Input.Size = New Size(460, 30)
        '
        'cboLivestream2
        '
        Me.cboLivestream2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboLivestream2.Location = New Point(0, 0)
        Me.cboLivestream2.Name = "cboLivestream2"
        Me.cboLivestream2.Size = New Size(300, 21)
        Me.cboLivestream2.Tag = "str24374"
        '
        'pnlLink2Output
        '
        Me.pnlLink2Output.Location = New Point(10, 320)
        Me.pnlLink2Output.Name = "pnlLink2Output"
        Me.pnlLink2Output.Size = New Size(460, 30)
        '
        'lblVideoQuality1Overlay
        '
        Me.lblVideoQuality1Overlay.AutoSize = True
        Me.lblVideoQuality1Overlay.Location = New Point(10, 10)
        Me.lblVideoQuality1Overlay.Name = "lblVideoQuality1Overlay"
        Me.lblVideoQuality1Overlay.Text = ""
        '
        'cboVideoQuality1
        '
        Me.cboVideoQuality1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboVideoQuality1.Location = New Point(10, 10)
        Me.cboVideoQuality1.Name = "cboVideoQuality1"
        Me.cboVideoQuality1.Size = New Size(200, 21)
        '
        'lblVideoQuality1Info
        '
        Me.lblVideoQuality1Info.AutoSize = True
        Me.lblVideoQuality1Info.Location = New Point(220, 13)
        Me.lblVideoQuality1Info.Name = "lblVideoQuality1Info"
        Me.lblVideoQuality1Info.Text = ""
        '
        'lblVideoQuality2Overlay
        '
        Me.lblVideoQuality2Overlay.AutoSize = True
        Me.lblVideoQuality2Overlay.Location = New Point(10, 40)
        Me.lblVideoQuality2Overlay.Name = "lblVideoQuality2Overlay"
        Me.lblVideoQuality2Overlay.Text = ""
        '
        'cboVideoQuality2
        '
        Me.cboVideoQuality2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboVideoQuality2.Location = New Point(10, 40)
        Me.cboVideoQuality2.Name = "cboVideoQuality2"
        Me.cboVideoQuality2.Size = New Size(200, 21)
        '
        'lblVideoQuality2Info
        '
        Me.lblVideoQuality2Info.AutoSize = True
        Me.lblVideoQuality2Info.Location = New Point(220, 43)
        Me.lblVideoQuality2Info.Name = "lblVideoQuality2Info"
        Me.lblVideoQuality2Info.Text = ""
        '
        'lblAudioQualityOverlay
        '
        Me.lblAudioQualityOverlay.AutoSize = True
        Me.lblAudioQualityOverlay.Location = New Point(10, 70)
        Me.lblAudioQualityOverlay.Name = "lblAudioQualityOverlay"
        Me.lblAudioQualityOverlay.Text = ""
        '
        'cboAudioQuality
        '
        Me.cboAudioQuality.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboAudioQuality.Location = New Point(10, 70)
        Me.cboAudioQuality.Name = "cboAudioQuality"
        Me.cboAudioQuality.Size = New Size(200, 21)
        '
        'lblAudioQualityInfo
        '
        Me.lblAudioQualityInfo.AutoSize = True
        Me.lblAudioQualityInfo.Location = New Point(220, 73)
        Me.lblAudioQualityInfo.Name = "lblAudioQualityInfo"
        Me.lblAudioQualityInfo.Text = ""
        '
        'cboBitrate
        '
        Me.cboBitrate.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboBitrate.Location = New Point(10, 100)
        Me.cboBitrate.Name = "cboBitrate"
        Me.cboBitrate.Size = New Size(200, 21)
        '
        'cboBitrate2
        '
        Me.cboBitrate2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboBitrate2.Location = New Point(220, 100)
        Me.cboBitrate2.Name = "cboBitrate2"
        Me.cboBitrate2.Size = New Size(200, 21)
        '
        'cboVideoLayout1
        '
        Me.cboVideoLayout1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboVideoLayout1.Location = New Point(10, 130)
        Me.cboVideoLayout1.Name = "cboVideoLayout1"
        Me.cboVideoLayout1.Size = New Size(200, 21)
        '
        'cboVideoLayout2
        '
        Me.cboVideoLayout2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboVideoLayout2.Location = New Point(220, 130)
        Me.cboVideoLayout2.Name = "cboVideoLayout2"
        Me.cboVideoLayout2.Size = New Size(200, 21)
        '
        'cboPlayerSkin1
        '
        Me.cboPlayerSkin1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPlayerSkin1.Location = New Point(10, 160)
        Me.cboPlayerSkin1.Name = "cboPlayerSkin1"
        Me.cboPlayerSkin1.Size = New Size(200, 21)
        '
        'cboPlayerSkin2
        '
        Me.cboPlayerSkin2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPlayerSkin2.Location = New Point(220, 160)
        Me.cboPlayerSkin2.Name = "cboPlayerSkin2"
        Me.cboPlayerSkin2.Size = New Size(200, 21)
        '
        'cboPlayerOption1
        '
        Me.cboPlayerOption1.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPlayerOption1.Location = New Point(10, 190)
        Me.cboPlayerOption1.Name = "cboPlayerOption1"
        Me.cboPlayerOption1.Size = New Size(200, 21)
        '
        'cboPlayerOption2
        '
        Me.cboPlayerOption2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPlayerOption2.Location = New Point(220, 190)
        Me.cboPlayerOption2.Name = "cboPlayerOption2"
        Me.cboPlayerOption2.Size = New Size(200, 21)
        '
        'cboLanguage
        '
        Me.cboLanguage.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboLanguage.Location = New Point(10, 220)
        Me.cboLanguage.Name = "cboLanguage"
        Me.cboLanguage.Size = New Size(200, 21)
        '
        'cboRecordMode
        '
        Me.cboRecordMode.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboRecordMode.Location = New Point(220, 220)
        Me.cboRecordMode.Name = "cboRecordMode"
        Me.cboRecordMode.Size = New Size(200, 21)
        '
        'cboAudioChannels
        '
        Me.cboAudioChannels.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboAudioChannels.Location = New Point(430, 220)
        Me.cboAudioChannels.Name = "cboAudioChannels"
        Me.cboAudioChannels.Size = New Size(200, 21)
        '
        'cboMonitoringScreen
        '
        Me.cboMonitoringScreen.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboMonitoringScreen.Location = New Point(10, 250)
        Me.cboMonitoringScreen.Name = "cboMonitoringScreen"
        Me.cboMonitoringScreen.Size = New Size(200, 21)
        '
        'cboSecondaryScreen
        '
        Me.cboSecondaryScreen.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboSecondaryScreen.Location = New Point(220, 250)
        Me.cboSecondaryScreen.Name = "cboSecondaryScreen"
        Me.cboSecondaryScreen.Size = New Size(200, 21)
        '
        'chkDisableDynamicStreaming
        '
        Me.chkDisableDynamicStreaming.AutoSize = True
        Me.chkDisableDynamicStreaming.Location = New Point(10, 282)
        Me.chkDisableDynamicStreaming.Name = "chkDisableDynamicStreaming"
        Me.chkDisableDynamicStreaming.Text = "Désactiver le débit adaptatif"
        '
        'chkUseInternalServer
        '
        Me.chkUseInternalServer.AutoSize = True
        Me.chkUseInternalServer.Location = New Point(220, 282)
        Me.chkUseInternalServer.Name = "chkUseInternalServer"
        Me.chkUseInternalServer.Text = "Serveur interne"
        '
        'txtReceiverAppName
        '
        Me.txtReceiverAppName.Location = New Point(430, 280)
        Me.txtReceiverAppName.Name = "txtReceiverAppName"
        Me.txtReceiverAppName.Size = New Size(200, 20)
        '
        'chkWebsiteSettings
        '
        Me.chkWebsiteSettings.AutoSize = True
        Me.chkWebsiteSettings.Location = New Point(10, 312)
        Me.chkWebsiteSettings.Name = "chkWebsiteSettings"
        Me.chkWebsiteSettings.Text = "Réglages du site"
        '
        'chkTwitterSettings
        '
        Me.chkTwitterSettings.AutoSize = True
        Me.chkTwitterSettings.Location = New Point(220, 312)
        Me.chkTwitterSettings.Name = "chkTwitterSettings"
        Me.chkTwitterSettings.Text = "Réglages Twitter"
        '
        'tbAudioSyncAdjustment
        '
        Me.tbAudioSyncAdjustment.Location = New Point(430, 310)
        Me.tbAudioSyncAdjustment.Name = "tbAudioSyncAdjustment"
        Me.tbAudioSyncAdjustment.Size = New Size(200, 20)
        '
        'grpRecordingParameters
        '
        Me.grpRecordingParameters.Controls.Add(Me.lblChannel)
        Me.grpRecordingParameters.Controls.Add(Me.txtChannel)
        Me.grpRecordingParameters.Controls.Add(Me.lblAccount1StreamKey)
        Me.grpRecordingParameters.Controls.Add(Me.txtFbStreamKey1)
        Me.grpRecordingParameters.Controls.Add(Me.lblParamTitle)
        Me.grpRecordingParameters.Controls.Add(Me.txtParamTitle)
        Me.grpRecordingParameters.Controls.Add(Me.cboAddPermission)
        Me.grpRecordingParameters.Controls.Add(Me.cboAllowedAdditions)
        Me.grpRecordingParameters.Dock = DockStyle.Fill
        Me.grpRecordingParameters.Name = "grpRecordingParameters"
        Me.grpRecordingParameters.Text = "Paramètres d'enregistrement"
        '
        'lblChannel
        '
        Me.lblChannel.AutoSize = True
        Me.lblChannel.Location = New Point(10, 25)
        Me.lblChannel.Name = "lblChannel"
        Me.lblChannel.Text = "Canal"
        '
        'txtChannel
        '
        Me.txtChannel.Location = New Point(160, 22)
        Me.txtChannel.Name = "txtChannel"
        Me.txtChannel.Size = New Size(250, 20)
        Me.txtChannel.Tag = "Required"
        '
        'lblAccount1StreamKey
        '
        Me.lblAccount1StreamKey.AutoSize = True
        Me.lblAccount1StreamKey.Location = New Point(10, 55)
        Me.lblAccount1StreamKey.Name = "lblAccount1StreamKey"
        Me.lblAccount1StreamKey.Text = "Clé de flux"
        '
        'txtFbStreamKey1
        '
        Me.txtFbStreamKey1.Location = New Point(160, 52)
        Me.txtFbStreamKey1.Name = "txtFbStreamKey1"
        Me.txtFbStreamKey1.Size = New Size(250, 20)
        '
        'lblParamTitle
        '
        Me.lblParamTitle.AutoSize = True
        Me.lblParamTitle.Location = New Point(10, 85)
        Me.lblParamTitle.Name = "lblParamTitle"
        Me.lblParamTitle.Tag = "Required"
        Me.lblParamTitle.Text = "Titre"
        '
        'txtParamTitle
        '
        Me.txtParamTitle.Location = New Point(160, 82)
        Me.txtParamTitle.Name = "txtParamTitle"
        Me.txtParamTitle.Size = New Size(250, 20)
        '
        'cboAddPermission
        '
        Me.cboAddPermission.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboAddPermission.Location = New Point(160, 115)
        Me.cboAddPermission.Name = "cboAddPermission"
        Me.cboAddPermission.Size = New Size(250, 21)
        '
        'cboAllowedAdditions
        '
        Me.cboAllowedAdditions.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboAllowedAdditions.Location = New Point(160, 145)
        Me.cboAllowedAdditions.Name = "cboAllowedAdditions"
        Me.cboAllowedAdditions.Size = New Size(250, 21)
        '
        'pnlScheduleHost
        '
        Me.pnlScheduleHost.Controls.Add(Me.pnlPlanning)
        Me.pnlScheduleHost.Dock = DockStyle.Fill
        Me.pnlScheduleHost.Name = "pnlScheduleHost"
        Me.pnlScheduleHost.Size = New Size(692, 428)
        '
        'calPlanning
        '
        Me.calPlanning.Location = New Point(10, 10)
        Me.calPlanning.Name = "calPlanning"
        '
        'cboStartHour
        '
        Me.cboStartHour.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboStartHour.Location = New Point(10, 180)
        Me.cboStartHour.Name = "cboStartHour"
        Me.cboStartHour.Size = New Size(80, 21)
        '
        'cboEndHour
        '
        Me.cboEndHour.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboEndHour.Location = New Point(100, 180)
        Me.cboEndHour.Name = "cboEndHour"
        Me.cboEndHour.Size = New Size(80, 21)
        '
        'pnlPlanning
        '
        Me.pnlPlanning.Controls.Add(Me.pnlScheduleList)
        Me.pnlPlanning.Controls.Add(Me.pnlPlanEditorFrame)
        Me.pnlPlanning.Dock = DockStyle.Fill
        Me.pnlPlanning.Name = "pnlPlanning"
        Me.pnlPlanning.Size = New Size(692, 428)
        '
        'pnlScheduleList
        '
        Me.pnlScheduleList.Controls.Add(Me.monScheduleGrid)
        Me.pnlScheduleList.Dock = DockStyle.Fill
        Me.pnlScheduleList.Name = "pnlScheduleList"
        Me.pnlScheduleList.Size = New Size(392, 428)
        '
        'pnlPlanEditorFrame
        '
        Me.pnlPlanEditorFrame.Controls.Add(Me.Panel6)
        Me.pnlPlanEditorFrame.Controls.Add(Me.grpPlanEditor)
        Me.pnlPlanEditorFrame.AutoScroll = True
        Me.pnlPlanEditorFrame.Dock = DockStyle.Left
        Me.pnlPlanEditorFrame.Name = "pnlPlanEditorFrame"
        Me.pnlPlanEditorFrame.Size = New Size(300, 580)
        '
        'monScheduleGrid
        '
        Me.monScheduleGrid.AllowUserToAddRows = False
        Me.monScheduleGrid.AllowUserToDeleteRows = False
        Me.monScheduleGrid.Columns.AddRange(New DataGridViewColumn() {Me.colScheduleId, Me.colScheduleName, Me.colScheduleHour, Me.colScheduleDiffHour, Me.colScheduleState, Me.colBtnEdit, Me.colBtnDelete})
        Me.monScheduleGrid.RowHeadersVisible = False
        Me.monScheduleGrid.Dock = DockStyle.Fill
        Me.monScheduleGrid.Name = "monScheduleGrid"
        Me.monScheduleGrid.Size = New Size(392, 428)
        '
        'colScheduleId
        '
        Me.colScheduleId.Width = 50
        Me.colScheduleId.Name = "colScheduleId"
        Me.colScheduleId.HeaderText = "ID"
        '
        'colScheduleName
        '
        Me.colScheduleName.Width = 100
        Me.colScheduleName.Name = "colScheduleName"
        Me.colScheduleName.HeaderText = "Nom"
        '
        'colScheduleHour
        '
        Me.colScheduleHour.Width = 80
        Me.colScheduleHour.Name = "colScheduleHour"
        Me.colScheduleHour.HeaderText = "Début"
        '
        'colScheduleDiffHour
        '
        Me.colScheduleDiffHour.Width = 45
        Me.colScheduleDiffHour.Name = "colScheduleDiffHour"
        Me.colScheduleDiffHour.HeaderText = "Durée (h)"
        '
        'colScheduleState
        '
        Me.colScheduleState.Width = 60
        Me.colScheduleState.Name = "colScheduleState"
        Me.colScheduleState.HeaderText = "État"
        '
        'colBtnEdit
        '
        Me.colBtnEdit.Width = 45
        Me.colBtnEdit.Name = "colBtnEdit"
        Me.colBtnEdit.HeaderText = ""
        '
        'colBtnDelete
        '
        Me.colBtnDelete.Width = 55
        Me.colBtnDelete.Name = "colBtnDelete"
        Me.colBtnDelete.HeaderText = ""
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.calPlanning)
        Me.Panel6.Controls.Add(Me.cboStartHour)
        Me.Panel6.Controls.Add(Me.cboEndHour)
        Me.Panel6.Dock = DockStyle.Fill
        Me.Panel6.Name = "Panel6"
        '
        'grpPlanEditor
        '
        Me.grpPlanEditor.Controls.Add(Me.lblPlanEditorTitle)
        Me.grpPlanEditor.Controls.Add(Me.monMainCalendar)
        Me.grpPlanEditor.Controls.Add(Me.cboPlanHour)
        Me.grpPlanEditor.Controls.Add(Me.cboPlanMinute)
        Me.grpPlanEditor.Controls.Add(Me.txtPlanDiffHour)
        Me.grpPlanEditor.Controls.Add(Me.txtPlanName)
        Me.grpPlanEditor.Controls.Add(Me.pnlPlanDetails)
        Me.grpPlanEditor.Controls.Add(Me.txtEditedRowIndex)
        Me.grpPlanEditor.Dock = DockStyle.Top
        Me.grpPlanEditor.Name = "grpPlanEditor"
        Me.grpPlanEditor.Size = New Size(300, 350)
        Me.grpPlanEditor.Text = "Créneau"
        '
        'lblPlanEditorTitle
        '
        Me.lblPlanEditorTitle.AutoSize = True
        Me.lblPlanEditorTitle.Location = New Point(10, 20)
        Me.lblPlanEditorTitle.Name = "lblPlanEditorTitle"
        Me.lblPlanEditorTitle.Text = ""
        '
        'monMainCalendar
        '
        Me.monMainCalendar.MaxSelectionCount = 1
        Me.monMainCalendar.Location = New Point(10, 40)
        Me.monMainCalendar.Name = "monMainCalendar"
        '
        'cboPlanHour
        '
        Me.cboPlanHour.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPlanHour.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cboPlanHour.Location = New Point(10, 210)
        Me.cboPlanHour.Name = "cboPlanHour"
        Me.cboPlanHour.Size = New Size(60, 21)
        '
        'cboPlanMinute
        '
        Me.cboPlanMinute.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPlanMinute.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59"})
        Me.cboPlanMinute.Location = New Point(80, 210)
        Me.cboPlanMinute.Name = "cboPlanMinute"
        Me.cboPlanMinute.Size = New Size(60, 21)
        '
        'txtPlanDiffHour
        '
        Me.txtPlanDiffHour.Location = New Point(150, 210)
        Me.txtPlanDiffHour.Name = "txtPlanDiffHour"
        Me.txtPlanDiffHour.Size = New Size(60, 20)
        Me.txtPlanDiffHour.Text = "1"
        '
        'txtPlanName
        '
        Me.txtPlanName.Location = New Point(10, 240)
        Me.txtPlanName.Name = "txtPlanName"
        Me.txtPlanName.Size = New Size(270, 20)
        '
        'pnlPlanDetails
        '
        Me.pnlPlanDetails.Controls.Add(Me.lblViewSelectedDateHour)
        Me.pnlPlanDetails.Location = New Point(10, 268)
        Me.pnlPlanDetails.Name = "pnlPlanDetails"
        Me.pnlPlanDetails.Size = New Size(270, 40)
        '
        'lblViewSelectedDateHour
        '
        Me.lblViewSelectedDateHour.AutoSize = True
        Me.lblViewSelectedDateHour.Location = New Point(0, 0)
        Me.lblViewSelectedDateHour.Name = "lblViewSelectedDateHour"
        Me.lblViewSelectedDateHour.Text = ""
        '
        'txtEditedRowIndex
        '
        Me.txtEditedRowIndex.Visible = False
        Me.txtEditedRowIndex.Location = New Point(10, 340)
        Me.txtEditedRowIndex.Name = "txtEditedRowIndex"
        Me.txtEditedRowIndex.Size = New Size(50, 20)
        '
        'dgvListView
        '
        Me.dgvListView.AllowUserToAddRows = False
        Me.dgvListView.AllowUserToDeleteRows = False
        Me.dgvListView.Columns.AddRange(New DataGridViewColumn() {Me.colSelect, Me.colStatus, Me.colToken, Me.colTokenExpires, Me.colMoveProgress, Me.colUploadProgress, Me.colDataFile, Me.colMP4File, Me.colAudioFile, Me.colView, Me.colDelete, Me.colInfo, Me.colLink, Me.colID, Me.colMP4, Me.colPVR, Me.colMP4FH, Me.colMove})
        Me.dgvListView.RowHeadersVisible = False
        Me.dgvListView.Dock = DockStyle.Fill
        Me.dgvListView.Name = "dgvListView"
        '
        'colSelect
        '
        Me.colSelect.Name = "colSelect"
        Me.colSelect.HeaderText = ""
        '
        'colStatus
        '
        Me.colStatus.Name = "colStatus"
        Me.colStatus.HeaderText = "État"
        '
        'colToken
        '
        Me.colToken.Name = "colToken"
        Me.colToken.HeaderText = "Jeton"
        '
        'colTokenExpires
        '
        Me.colTokenExpires.Name = "colTokenExpires"
        Me.colTokenExpires.HeaderText = "Expire"
        '
        'colMoveProgress
        '
        Me.colMoveProgress.Name = "colMoveProgress"
        Me.colMoveProgress.HeaderText = "Copie"
        '
        'colUploadProgress
        '
        Me.colUploadProgress.Name = "colUploadProgress"
        Me.colUploadProgress.HeaderText = "Envoi"
        '
        'colDataFile
        '
        Me.colDataFile.Name = "colDataFile"
        Me.colDataFile.HeaderText = "Données"
        '
        'colMP4File
        '
        Me.colMP4File.Name = "colMP4File"
        Me.colMP4File.HeaderText = "MP4"
        '
        'colAudioFile
        '
        Me.colAudioFile.Name = "colAudioFile"
        Me.colAudioFile.HeaderText = "Audio"
        '
        'colView
        '
        Me.colView.Name = "colView"
        Me.colView.HeaderText = ""
        '
        'colDelete
        '
        Me.colDelete.Name = "colDelete"
        Me.colDelete.HeaderText = ""
        '
        'colInfo
        '
        Me.colInfo.Name = "colInfo"
        Me.colInfo.HeaderText = "Info"
        '
        'colLink
        '
        Me.colLink.Name = "colLink"
        Me.colLink.HeaderText = ""
        '
        'colID
        '
        Me.colID.Name = "colID"
        Me.colID.HeaderText = "ID"
        '
        'colMP4
        '
        Me.colMP4.Name = "colMP4"
        Me.colMP4.HeaderText = "MP4"
        '
        'colPVR
        '
        Me.colPVR.Name = "colPVR"
        Me.colPVR.HeaderText = "PVR"
        '
        'colMP4FH
        '
        Me.colMP4FH.Name = "colMP4FH"
        Me.colMP4FH.HeaderText = ""
        '
        'colMove
        '
        Me.colMove.Name = "colMove"
        Me.colMove.HeaderText = ""
        '
        'TreeView1
        '
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Dock = DockStyle.Fill
        Me.TreeView1.Name = "TreeView1"
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(1000, 700)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "SynoNor"
        ' -- controls of startq --
        Me.cboSubEventDates = New System.Windows.Forms.ComboBox()
        Me.cboSubEventDates.Name = "cboSubEventDates"
        Me.cboSubEventDates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.grpProgressLight = New System.Windows.Forms.GroupBox()
        Me.grpProgressLight.Name = "grpProgressLight"
        Me.grpProgressLight.Visible = False
        Me.tsslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslStatus.Name = "tsslStatus"
        ' -- end startq --
        ' -- controls of entries --
        Me.pnl_TPVideoQuality1_PresetEditor = New SynoNor.CustomPanel()
        Me.cb_VideoSource1_Quality_PresetEditor = New SynoNor.CustomComboBox()
        Me.txt_VideoSource1_Quality_PresetName = New System.Windows.Forms.TextBox()
        Me.cb_VideoSource1_Preset_Framerate = New SynoNor.CustomComboBox()
        Me.cb_VideoSource1_Preset_Bitrate = New SynoNor.CustomComboBox()
        Me.cb_VideoSource1_Preset_OutputWidth = New SynoNor.CustomComboBox()
        Me.cb_VideoSource1_Preset_ConstantBitrate = New System.Windows.Forms.CheckBox()
        Me.btn_VideoSource1_Quality_AddPreset_Save = New SynoNor.CustomButton()
        Me.btn_VideoSource1_Quality_AddPreset_Close = New SynoNor.CustomButton()
        Me.ll_VideoSource1_Quality_RemovePreset = New System.Windows.Forms.LinkLabel()
        Me.pnl_TPVideoQuality2_PresetEditor = New SynoNor.CustomPanel()
        Me.cb_VideoSource2_Quality_PresetEditor = New SynoNor.CustomComboBox()
        Me.txt_VideoSource2_Quality_PresetName = New System.Windows.Forms.TextBox()
        Me.cb_VideoSource2_Preset_Framerate = New SynoNor.CustomComboBox()
        Me.cb_VideoSource2_Preset_Bitrate = New SynoNor.CustomComboBox()
        Me.cb_VideoSource2_Preset_OutputWidth = New SynoNor.CustomComboBox()
        Me.cb_VideoSource2_Preset_ConstantBitrate = New System.Windows.Forms.CheckBox()
        Me.btn_VideoSource2_Quality_AddPreset_Save = New SynoNor.CustomButton()
        Me.btn_VideoSource2_Quality_AddPreset_Close = New SynoNor.CustomButton()
        Me.ll_VideoSource2_Quality_RemovePreset = New System.Windows.Forms.LinkLabel()
        Me.cb_VideoSource1_Network_EditPresets_AddressList = New SynoNor.CustomComboBox()
        Me.txt_VideoSource1_Network_EditPresets_DeviceName = New System.Windows.Forms.TextBox()
        Me.txt_VideoSource1_Network_EditPresets_DeviceURL = New System.Windows.Forms.TextBox()
        Me.txt_VideoSource1_Network_EditPresets_DeviceUsername = New System.Windows.Forms.TextBox()
        Me.txt_VideoSource1_Network_EditPresets_DevicePassword = New System.Windows.Forms.TextBox()
        Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice = New SynoNor.CustomButton()
        Me.ll_VideoSource1_Network_EditPresets_RemovePreset = New System.Windows.Forms.LinkLabel()
        Me.cb_VideoSource1_Network_AddressList = New SynoNor.CustomComboBox()
        Me.lbl_VideoSource1_Network_Device_NoDevicesPresent = New System.Windows.Forms.Label()
        Me.txt_VideoSource1_Network_SelectedDBIDorURL = New System.Windows.Forms.TextBox()
        Me.cb_VideoSource2_Network_EditPresets_AddressList = New SynoNor.CustomComboBox()
        Me.txt_VideoSource2_Network_EditPresets_DeviceName = New System.Windows.Forms.TextBox()
        Me.txt_VideoSource2_Network_EditPresets_DeviceURL = New System.Windows.Forms.TextBox()
        Me.txt_VideoSource2_Network_EditPresets_DeviceUsername = New System.Windows.Forms.TextBox()
        Me.txt_VideoSource2_Network_EditPresets_DevicePassword = New System.Windows.Forms.TextBox()
        Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice = New SynoNor.CustomButton()
        Me.ll_VideoSource2_Network_EditPresets_RemovePreset = New System.Windows.Forms.LinkLabel()
        Me.cb_VideoSource2_Network_AddressList = New SynoNor.CustomComboBox()
        Me.lbl_VideoSource2_Network_Device_NoDevicesPresent = New System.Windows.Forms.Label()
        Me.txt_VideoSource2_Network_SelectedDBIDorURL = New System.Windows.Forms.TextBox()
        Me.btn_Scheduler_AddNewItem = New SynoNor.CustomButton()
        Me.btn_AddScheduledItem_Add = New SynoNor.CustomButton()
        Me.tmr_ScheduleActive = New System.Windows.Forms.Timer(Me.components)
        '
        'pnl_TPVideoQuality1_PresetEditor
        '
        Me.pnl_TPVideoQuality1_PresetEditor.Name = "pnl_TPVideoQuality1_PresetEditor"
        '
        'cb_VideoSource1_Quality_PresetEditor
        '
        Me.cb_VideoSource1_Quality_PresetEditor.Name = "cb_VideoSource1_Quality_PresetEditor"
        Me.cb_VideoSource1_Quality_PresetEditor.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource1_Quality_PresetEditor.Tag = "str24374"
        Me.cb_VideoSource1_Quality_PresetEditor.Items.Add(New ComboboxItem("(nouveau)", "", Nothing, Nothing))
        '
        'txt_VideoSource1_Quality_PresetName
        '
        Me.txt_VideoSource1_Quality_PresetName.Name = "txt_VideoSource1_Quality_PresetName"
        '
        'cb_VideoSource1_Preset_Framerate
        '
        Me.cb_VideoSource1_Preset_Framerate.Name = "cb_VideoSource1_Preset_Framerate"
        Me.cb_VideoSource1_Preset_Framerate.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource1_Preset_Framerate.Items.Add(New ComboboxItem("str92985", "str92985", Nothing, Nothing))
        Me.cb_VideoSource1_Preset_Framerate.Items.Add(New ComboboxItem("25", "25", Nothing, Nothing))
        Me.cb_VideoSource1_Preset_Framerate.Items.Add(New ComboboxItem("30", "30", Nothing, Nothing))
        '
        'cb_VideoSource1_Preset_Bitrate
        '
        Me.cb_VideoSource1_Preset_Bitrate.Name = "cb_VideoSource1_Preset_Bitrate"
        Me.cb_VideoSource1_Preset_Bitrate.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource1_Preset_Bitrate.Items.Add(New ComboboxItem("str92992", "str92992", Nothing, Nothing))
        Me.cb_VideoSource1_Preset_Bitrate.Items.Add(New ComboboxItem("1000", "1000", Nothing, Nothing))
        Me.cb_VideoSource1_Preset_Bitrate.Items.Add(New ComboboxItem("2500", "2500", Nothing, Nothing))
        '
        'cb_VideoSource1_Preset_OutputWidth
        '
        Me.cb_VideoSource1_Preset_OutputWidth.Name = "cb_VideoSource1_Preset_OutputWidth"
        Me.cb_VideoSource1_Preset_OutputWidth.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource1_Preset_OutputWidth.Items.Add(New ComboboxItem("str92999", "str92999", Nothing, Nothing))
        Me.cb_VideoSource1_Preset_OutputWidth.Items.Add(New ComboboxItem("1280", "1280", Nothing, Nothing))
        Me.cb_VideoSource1_Preset_OutputWidth.Items.Add(New ComboboxItem("1920", "1920", Nothing, Nothing))
        '
        'cb_VideoSource1_Preset_ConstantBitrate
        '
        Me.cb_VideoSource1_Preset_ConstantBitrate.Name = "cb_VideoSource1_Preset_ConstantBitrate"
        Me.cb_VideoSource1_Preset_ConstantBitrate.Text = "CBR"
        '
        'btn_VideoSource1_Quality_AddPreset_Save
        '
        Me.btn_VideoSource1_Quality_AddPreset_Save.Name = "btn_VideoSource1_Quality_AddPreset_Save"
        Me.btn_VideoSource1_Quality_AddPreset_Save.Text = "Enregistrer"
        '
        'btn_VideoSource1_Quality_AddPreset_Close
        '
        Me.btn_VideoSource1_Quality_AddPreset_Close.Name = "btn_VideoSource1_Quality_AddPreset_Close"
        Me.btn_VideoSource1_Quality_AddPreset_Close.Text = "Fermer"
        '
        'll_VideoSource1_Quality_RemovePreset
        '
        Me.ll_VideoSource1_Quality_RemovePreset.Name = "ll_VideoSource1_Quality_RemovePreset"
        Me.ll_VideoSource1_Quality_RemovePreset.Text = "Supprimer"
        '
        'pnl_TPVideoQuality2_PresetEditor
        '
        Me.pnl_TPVideoQuality2_PresetEditor.Name = "pnl_TPVideoQuality2_PresetEditor"
        '
        'cb_VideoSource2_Quality_PresetEditor
        '
        Me.cb_VideoSource2_Quality_PresetEditor.Name = "str87859"
        Me.cb_VideoSource2_Quality_PresetEditor.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource2_Quality_PresetEditor.Tag = "str24374"
        Me.cb_VideoSource2_Quality_PresetEditor.Items.Add(New ComboboxItem("(nouveau)", "", Nothing, Nothing))
        '
        'txt_VideoSource2_Quality_PresetName
        '
        Me.txt_VideoSource2_Quality_PresetName.Name = "txt_VideoSource2_Quality_PresetName"
        '
        'cb_VideoSource2_Preset_Framerate
        '
        Me.cb_VideoSource2_Preset_Framerate.Name = "cb_VideoSource2_Preset_Framerate"
        Me.cb_VideoSource2_Preset_Framerate.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource2_Preset_Framerate.Items.Add(New ComboboxItem("str92985", "str92985", Nothing, Nothing))
        Me.cb_VideoSource2_Preset_Framerate.Items.Add(New ComboboxItem("25", "25", Nothing, Nothing))
        Me.cb_VideoSource2_Preset_Framerate.Items.Add(New ComboboxItem("30", "30", Nothing, Nothing))
        '
        'cb_VideoSource2_Preset_Bitrate
        '
        Me.cb_VideoSource2_Preset_Bitrate.Name = "cb_VideoSource2_Preset_Bitrate"
        Me.cb_VideoSource2_Preset_Bitrate.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource2_Preset_Bitrate.Items.Add(New ComboboxItem("str92992", "str92992", Nothing, Nothing))
        Me.cb_VideoSource2_Preset_Bitrate.Items.Add(New ComboboxItem("1000", "1000", Nothing, Nothing))
        Me.cb_VideoSource2_Preset_Bitrate.Items.Add(New ComboboxItem("2500", "2500", Nothing, Nothing))
        '
        'cb_VideoSource2_Preset_OutputWidth
        '
        Me.cb_VideoSource2_Preset_OutputWidth.Name = "cb_VideoSource2_Preset_OutputWidth"
        Me.cb_VideoSource2_Preset_OutputWidth.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource2_Preset_OutputWidth.Items.Add(New ComboboxItem("str92999", "str92999", Nothing, Nothing))
        Me.cb_VideoSource2_Preset_OutputWidth.Items.Add(New ComboboxItem("1280", "1280", Nothing, Nothing))
        Me.cb_VideoSource2_Preset_OutputWidth.Items.Add(New ComboboxItem("1920", "1920", Nothing, Nothing))
        '
        'cb_VideoSource2_Preset_ConstantBitrate
        '
        Me.cb_VideoSource2_Preset_ConstantBitrate.Name = "cb_VideoSource2_Preset_ConstantBitrate"
        Me.cb_VideoSource2_Preset_ConstantBitrate.Text = "CBR"
        '
        'btn_VideoSource2_Quality_AddPreset_Save
        '
        Me.btn_VideoSource2_Quality_AddPreset_Save.Name = "btn_VideoSource2_Quality_AddPreset_Save"
        Me.btn_VideoSource2_Quality_AddPreset_Save.Text = "Enregistrer"
        '
        'btn_VideoSource2_Quality_AddPreset_Close
        '
        Me.btn_VideoSource2_Quality_AddPreset_Close.Name = "btn_VideoSource2_Quality_AddPreset_Close"
        Me.btn_VideoSource2_Quality_AddPreset_Close.Text = "Fermer"
        '
        'll_VideoSource2_Quality_RemovePreset
        '
        Me.ll_VideoSource2_Quality_RemovePreset.Name = "ll_VideoSource2_Quality_RemovePreset"
        Me.ll_VideoSource2_Quality_RemovePreset.Text = "Supprimer"
        '
        'cb_VideoSource1_Network_EditPresets_AddressList
        '
        Me.cb_VideoSource1_Network_EditPresets_AddressList.Name = "cb_VideoSource1_Network_EditPresets_AddressList"
        Me.cb_VideoSource1_Network_EditPresets_AddressList.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource1_Network_EditPresets_AddressList.Tag = "str24374"
        Me.cb_VideoSource1_Network_EditPresets_AddressList.Items.Add(New ComboboxItem("(nouveau)", "", Nothing, Nothing))
        '
        'txt_VideoSource1_Network_EditPresets_DeviceName
        '
        Me.txt_VideoSource1_Network_EditPresets_DeviceName.Name = "txt_VideoSource1_Network_EditPresets_DeviceName"
        '
        'txt_VideoSource1_Network_EditPresets_DeviceURL
        '
        Me.txt_VideoSource1_Network_EditPresets_DeviceURL.Name = "txt_VideoSource1_Network_EditPresets_DeviceURL"
        '
        'txt_VideoSource1_Network_EditPresets_DeviceUsername
        '
        Me.txt_VideoSource1_Network_EditPresets_DeviceUsername.Name = "txt_VideoSource1_Network_EditPresets_DeviceUsername"
        '
        'txt_VideoSource1_Network_EditPresets_DevicePassword
        '
        Me.txt_VideoSource1_Network_EditPresets_DevicePassword.Name = "txt_VideoSource1_Network_EditPresets_DevicePassword"
        Me.txt_VideoSource1_Network_EditPresets_DevicePassword.UseSystemPasswordChar = True
        '
        'btn_VideoSource1_Network_EditPresets_Device_SaveDevice
        '
        Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice.Name = "btn_VideoSource1_Network_EditPresets_Device_SaveDevice"
        Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice.Text = "Enregistrer"
        '
        'll_VideoSource1_Network_EditPresets_RemovePreset
        '
        Me.ll_VideoSource1_Network_EditPresets_RemovePreset.Name = "ll_VideoSource1_Network_EditPresets_RemovePreset"
        Me.ll_VideoSource1_Network_EditPresets_RemovePreset.Text = "Supprimer"
        '
        'cb_VideoSource1_Network_AddressList
        '
        Me.cb_VideoSource1_Network_AddressList.Name = "cb_VideoSource1_Network_AddressList"
        Me.cb_VideoSource1_Network_AddressList.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource1_Network_AddressList.Tag = "str24374"
        '
        'lbl_VideoSource1_Network_Device_NoDevicesPresent
        '
        Me.lbl_VideoSource1_Network_Device_NoDevicesPresent.Name = "lbl_VideoSource1_Network_Device_NoDevicesPresent"
        Me.lbl_VideoSource1_Network_Device_NoDevicesPresent.AutoSize = True
        '
        'txt_VideoSource1_Network_SelectedDBIDorURL
        '
        Me.txt_VideoSource1_Network_SelectedDBIDorURL.Name = "txt_VideoSource1_Network_SelectedDBIDorURL"
        Me.txt_VideoSource1_Network_SelectedDBIDorURL.ReadOnly = True
        '
        'cb_VideoSource2_Network_EditPresets_AddressList
        '
        Me.cb_VideoSource2_Network_EditPresets_AddressList.Name = "cb_VideoSource2_Network_EditPresets_AddressList"
        Me.cb_VideoSource2_Network_EditPresets_AddressList.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource2_Network_EditPresets_AddressList.Tag = "str24374"
        Me.cb_VideoSource2_Network_EditPresets_AddressList.Items.Add(New ComboboxItem("(nouveau)", "", Nothing, Nothing))
        '
        'txt_VideoSource2_Network_EditPresets_DeviceName
        '
        Me.txt_VideoSource2_Network_EditPresets_DeviceName.Name = "txt_VideoSource2_Network_EditPresets_DeviceName"
        '
        'txt_VideoSource2_Network_EditPresets_DeviceURL
        '
        Me.txt_VideoSource2_Network_EditPresets_DeviceURL.Name = "txt_VideoSource2_Network_EditPresets_DeviceURL"
        '
        'txt_VideoSource2_Network_EditPresets_DeviceUsername
        '
        Me.txt_VideoSource2_Network_EditPresets_DeviceUsername.Name = "txt_VideoSource2_Network_EditPresets_DeviceUsername"
        '
        'txt_VideoSource2_Network_EditPresets_DevicePassword
        '
        Me.txt_VideoSource2_Network_EditPresets_DevicePassword.Name = "txt_VideoSource2_Network_EditPresets_DevicePassword"
        Me.txt_VideoSource2_Network_EditPresets_DevicePassword.UseSystemPasswordChar = True
        '
        'btn_VideoSource2_Network_EditPresets_Device_SaveDevice
        '
        Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice.Name = "btn_VideoSource2_Network_EditPresets_Device_SaveDevice"
        Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice.Text = "Enregistrer"
        '
        'll_VideoSource2_Network_EditPresets_RemovePreset
        '
        Me.ll_VideoSource2_Network_EditPresets_RemovePreset.Name = "ll_VideoSource2_Network_EditPresets_RemovePreset"
        Me.ll_VideoSource2_Network_EditPresets_RemovePreset.Text = "Supprimer"
        '
        'cb_VideoSource2_Network_AddressList
        '
        Me.cb_VideoSource2_Network_AddressList.Name = "cb_VideoSource2_Network_AddressList"
        Me.cb_VideoSource2_Network_AddressList.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cb_VideoSource2_Network_AddressList.Tag = "str24374"
        '
        'lbl_VideoSource2_Network_Device_NoDevicesPresent
        '
        Me.lbl_VideoSource2_Network_Device_NoDevicesPresent.Name = "lbl_VideoSource2_Network_Device_NoDevicesPresent"
        Me.lbl_VideoSource2_Network_Device_NoDevicesPresent.AutoSize = True
        '
        'txt_VideoSource2_Network_SelectedDBIDorURL
        '
        Me.txt_VideoSource2_Network_SelectedDBIDorURL.Name = "txt_VideoSource2_Network_SelectedDBIDorURL"
        Me.txt_VideoSource2_Network_SelectedDBIDorURL.ReadOnly = True
        '
        'btn_Scheduler_AddNewItem
        '
        Me.btn_Scheduler_AddNewItem.Name = "btn_Scheduler_AddNewItem"
        Me.btn_Scheduler_AddNewItem.Text = "Ajouter"
        '
        'btn_AddScheduledItem_Add
        '
        Me.btn_AddScheduledItem_Add.Name = "btn_AddScheduledItem_Add"
        Me.btn_AddScheduledItem_Add.Text = "OK"
        '
        'entries controls: placement
        '
        Me.pnl_TPVideoQuality1_PresetEditor.Location = New Point(10, 370)
        Me.pnl_TPVideoQuality1_PresetEditor.Size = New Size(400, 130)
        Me.cb_VideoSource1_Quality_PresetEditor.Location = New Point(0, 0)
        Me.cb_VideoSource1_Quality_PresetEditor.Size = New Size(190, 24)
        Me.txt_VideoSource1_Quality_PresetName.Location = New Point(200, 0)
        Me.txt_VideoSource1_Quality_PresetName.Size = New Size(190, 24)
        Me.cb_VideoSource1_Preset_Framerate.Location = New Point(0, 30)
        Me.cb_VideoSource1_Preset_Framerate.Size = New Size(120, 24)
        Me.cb_VideoSource1_Preset_Bitrate.Location = New Point(130, 30)
        Me.cb_VideoSource1_Preset_Bitrate.Size = New Size(120, 24)
        Me.cb_VideoSource1_Preset_OutputWidth.Location = New Point(260, 30)
        Me.cb_VideoSource1_Preset_OutputWidth.Size = New Size(120, 24)
        Me.cb_VideoSource1_Preset_ConstantBitrate.Location = New Point(0, 60)
        Me.cb_VideoSource1_Preset_ConstantBitrate.Size = New Size(120, 24)
        Me.ll_VideoSource1_Quality_RemovePreset.Location = New Point(200, 60)
        Me.ll_VideoSource1_Quality_RemovePreset.Size = New Size(120, 24)
        Me.btn_VideoSource1_Quality_AddPreset_Save.Location = New Point(0, 90)
        Me.btn_VideoSource1_Quality_AddPreset_Save.Size = New Size(90, 24)
        Me.btn_VideoSource1_Quality_AddPreset_Close.Location = New Point(100, 90)
        Me.btn_VideoSource1_Quality_AddPreset_Close.Size = New Size(90, 24)
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.AddRange(New Control() {Me.cb_VideoSource1_Quality_PresetEditor, Me.txt_VideoSource1_Quality_PresetName, Me.cb_VideoSource1_Preset_Framerate, Me.cb_VideoSource1_Preset_Bitrate, Me.cb_VideoSource1_Preset_OutputWidth, Me.cb_VideoSource1_Preset_ConstantBitrate, Me.ll_VideoSource1_Quality_RemovePreset, Me.btn_VideoSource1_Quality_AddPreset_Save, Me.btn_VideoSource1_Quality_AddPreset_Close})
        Me.pnl_TPVideoQuality2_PresetEditor.Location = New Point(420, 370)
        Me.pnl_TPVideoQuality2_PresetEditor.Size = New Size(400, 130)
        Me.cb_VideoSource2_Quality_PresetEditor.Location = New Point(0, 0)
        Me.cb_VideoSource2_Quality_PresetEditor.Size = New Size(190, 24)
        Me.txt_VideoSource2_Quality_PresetName.Location = New Point(200, 0)
        Me.txt_VideoSource2_Quality_PresetName.Size = New Size(190, 24)
        Me.cb_VideoSource2_Preset_Framerate.Location = New Point(0, 30)
        Me.cb_VideoSource2_Preset_Framerate.Size = New Size(120, 24)
        Me.cb_VideoSource2_Preset_Bitrate.Location = New Point(130, 30)
        Me.cb_VideoSource2_Preset_Bitrate.Size = New Size(120, 24)
        Me.cb_VideoSource2_Preset_OutputWidth.Location = New Point(260, 30)
        Me.cb_VideoSource2_Preset_OutputWidth.Size = New Size(120, 24)
        Me.cb_VideoSource2_Preset_ConstantBitrate.Location = New Point(0, 60)
        Me.cb_VideoSource2_Preset_ConstantBitrate.Size = New Size(120, 24)
        Me.ll_VideoSource2_Quality_RemovePreset.Location = New Point(200, 60)
        Me.ll_VideoSource2_Quality_RemovePreset.Size = New Size(120, 24)
        Me.btn_VideoSource2_Quality_AddPreset_Save.Location = New Point(0, 90)
        Me.btn_VideoSource2_Quality_AddPreset_Save.Size = New Size(90, 24)
        Me.btn_VideoSource2_Quality_AddPreset_Close.Location = New Point(100, 90)
        Me.btn_VideoSource2_Quality_AddPreset_Close.Size = New Size(90, 24)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.AddRange(New Control() {Me.cb_VideoSource2_Quality_PresetEditor, Me.txt_VideoSource2_Quality_PresetName, Me.cb_VideoSource2_Preset_Framerate, Me.cb_VideoSource2_Preset_Bitrate, Me.cb_VideoSource2_Preset_OutputWidth, Me.cb_VideoSource2_Preset_ConstantBitrate, Me.ll_VideoSource2_Quality_RemovePreset, Me.btn_VideoSource2_Quality_AddPreset_Save, Me.btn_VideoSource2_Quality_AddPreset_Close})
        Me.tp_Video2.Controls.AddRange(New Control() {Me.pnl_TPVideoQuality1_PresetEditor, Me.pnl_TPVideoQuality2_PresetEditor})
        Me.cb_VideoSource1_Network_AddressList.Location = New Point(10, 350)
        Me.cb_VideoSource1_Network_AddressList.Size = New Size(200, 24)
        Me.lbl_VideoSource1_Network_Device_NoDevicesPresent.Location = New Point(220, 354)
        Me.txt_VideoSource1_Network_SelectedDBIDorURL.Location = New Point(330, 350)
        Me.txt_VideoSource1_Network_SelectedDBIDorURL.Size = New Size(200, 24)
        Me.cb_VideoSource1_Network_EditPresets_AddressList.Location = New Point(10, 380)
        Me.cb_VideoSource1_Network_EditPresets_AddressList.Size = New Size(200, 24)
        Me.txt_VideoSource1_Network_EditPresets_DeviceName.Location = New Point(220, 380)
        Me.txt_VideoSource1_Network_EditPresets_DeviceName.Size = New Size(120, 24)
        Me.txt_VideoSource1_Network_EditPresets_DeviceURL.Location = New Point(350, 380)
        Me.txt_VideoSource1_Network_EditPresets_DeviceURL.Size = New Size(200, 24)
        Me.txt_VideoSource1_Network_EditPresets_DeviceUsername.Location = New Point(10, 410)
        Me.txt_VideoSource1_Network_EditPresets_DeviceUsername.Size = New Size(120, 24)
        Me.txt_VideoSource1_Network_EditPresets_DevicePassword.Location = New Point(140, 410)
        Me.txt_VideoSource1_Network_EditPresets_DevicePassword.Size = New Size(120, 24)
        Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice.Location = New Point(270, 410)
        Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice.Size = New Size(90, 24)
        Me.ll_VideoSource1_Network_EditPresets_RemovePreset.Location = New Point(370, 414)
        Me.ll_VideoSource1_Network_EditPresets_RemovePreset.Size = New Size(90, 24)
        Me.cb_VideoSource2_Network_AddressList.Location = New Point(10, 450)
        Me.cb_VideoSource2_Network_AddressList.Size = New Size(200, 24)
        Me.lbl_VideoSource2_Network_Device_NoDevicesPresent.Location = New Point(220, 454)
        Me.txt_VideoSource2_Network_SelectedDBIDorURL.Location = New Point(330, 450)
        Me.txt_VideoSource2_Network_SelectedDBIDorURL.Size = New Size(200, 24)
        Me.cb_VideoSource2_Network_EditPresets_AddressList.Location = New Point(10, 480)
        Me.cb_VideoSource2_Network_EditPresets_AddressList.Size = New Size(200, 24)
        Me.txt_VideoSource2_Network_EditPresets_DeviceName.Location = New Point(220, 480)
        Me.txt_VideoSource2_Network_EditPresets_DeviceName.Size = New Size(120, 24)
        Me.txt_VideoSource2_Network_EditPresets_DeviceURL.Location = New Point(350, 480)
        Me.txt_VideoSource2_Network_EditPresets_DeviceURL.Size = New Size(200, 24)
        Me.txt_VideoSource2_Network_EditPresets_DeviceUsername.Location = New Point(10, 510)
        Me.txt_VideoSource2_Network_EditPresets_DeviceUsername.Size = New Size(120, 24)
        Me.txt_VideoSource2_Network_EditPresets_DevicePassword.Location = New Point(140, 510)
        Me.txt_VideoSource2_Network_EditPresets_DevicePassword.Size = New Size(120, 24)
        Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice.Location = New Point(270, 510)
        Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice.Size = New Size(90, 24)
        Me.ll_VideoSource2_Network_EditPresets_RemovePreset.Location = New Point(370, 514)
        Me.ll_VideoSource2_Network_EditPresets_RemovePreset.Size = New Size(90, 24)
        Me.tp_Video1.Controls.AddRange(New Control() {Me.cb_VideoSource1_Network_AddressList, Me.lbl_VideoSource1_Network_Device_NoDevicesPresent, Me.txt_VideoSource1_Network_SelectedDBIDorURL, Me.cb_VideoSource1_Network_EditPresets_AddressList, Me.txt_VideoSource1_Network_EditPresets_DeviceName, Me.txt_VideoSource1_Network_EditPresets_DeviceURL, Me.txt_VideoSource1_Network_EditPresets_DeviceUsername, Me.txt_VideoSource1_Network_EditPresets_DevicePassword, Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice, Me.ll_VideoSource1_Network_EditPresets_RemovePreset, Me.cb_VideoSource2_Network_AddressList, Me.lbl_VideoSource2_Network_Device_NoDevicesPresent, Me.txt_VideoSource2_Network_SelectedDBIDorURL, Me.cb_VideoSource2_Network_EditPresets_AddressList, Me.txt_VideoSource2_Network_EditPresets_DeviceName, Me.txt_VideoSource2_Network_EditPresets_DeviceURL, Me.txt_VideoSource2_Network_EditPresets_DeviceUsername, Me.txt_VideoSource2_Network_EditPresets_DevicePassword, Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice, Me.ll_VideoSource2_Network_EditPresets_RemovePreset})
        Me.btn_Scheduler_AddNewItem.Location = New Point(190, 10)
        Me.btn_Scheduler_AddNewItem.Size = New Size(90, 24)
        Me.Panel6.Controls.Add(Me.btn_Scheduler_AddNewItem)
        Me.btn_AddScheduledItem_Add.Location = New Point(190, 315)
        Me.btn_AddScheduledItem_Add.Size = New Size(90, 24)
        Me.grpPlanEditor.Controls.Add(Me.btn_AddScheduledItem_Add)
        '
        'tmr_ScheduleActive
        '
        Me.tmr_ScheduleActive.Interval = 1000
        AddHandler Me.cb_VideoSource1_Quality_PresetEditor.SelectionChangeCommitted, AddressOf Me.OnSourceComboChanged
        AddHandler Me.cb_VideoSource2_Quality_PresetEditor.SelectionChangeCommitted, AddressOf Me.OnSourceComboChanged
        AddHandler Me.cb_VideoSource2_Network_EditPresets_AddressList.SelectedIndexChanged, AddressOf Me.RefreshControlEnabledState
        AddHandler Me.btn_VideoSource1_Quality_AddPreset_Close.Click, AddressOf Me.RebuildComboSelections
        AddHandler Me.btn_VideoSource2_Quality_AddPreset_Close.Click, AddressOf Me.RebuildComboSelections
        AddHandler Me.btn_VideoSource1_Quality_AddPreset_Save.Click, AddressOf Me.ValidateAndAddEntry
        AddHandler Me.btn_VideoSource2_Quality_AddPreset_Save.Click, AddressOf Me.ValidateAndAddEntry
        AddHandler Me.ll_VideoSource1_Quality_RemovePreset.LinkClicked, AddressOf Me.RemoveSelectedEntry
        AddHandler Me.ll_VideoSource2_Quality_RemovePreset.LinkClicked, AddressOf Me.RemoveSelectedEntry
        AddHandler Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice.Click, AddressOf Me.SaveEntryChanges
        AddHandler Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice.Click, AddressOf Me.SaveEntryChanges
        AddHandler Me.ll_VideoSource1_Network_EditPresets_RemovePreset.LinkClicked, AddressOf Me.ApplyEntryToTarget
        AddHandler Me.ll_VideoSource2_Network_EditPresets_RemovePreset.LinkClicked, AddressOf Me.ApplyEntryToTarget
        AddHandler Me.cb_VideoSource1_Network_AddressList.SelectedIndexChanged, AddressOf Me.ApplySelectionChange
        AddHandler Me.cb_VideoSource2_Network_AddressList.SelectedIndexChanged, AddressOf Me.ApplySelectionChange
        AddHandler Me.btn_AddScheduledItem_Add.Click, AddressOf Me.OnStartClick
        AddHandler Me.btn_Scheduler_AddNewItem.Click, AddressOf Me.OnApplyClick
        AddHandler Me.btnScheduleToggle.Click, AddressOf Me.OnScheduleToggle
        AddHandler Me.monScheduleGrid.CellMouseClick, AddressOf Me.OnScheduleGridCellClick
        AddHandler Me.monScheduleGrid.Resize, AddressOf Me.UpdateColumnWidth
        AddHandler Me.monMainCalendar.DateSelected, AddressOf Me.OnDateRangeSelected
        AddHandler Me.monMainCalendar.DateChanged, AddressOf Me.OnDateChanged
        AddHandler Me.cboPlanHour.SelectedIndexChanged, AddressOf Me.OnCalendarScrolled
        AddHandler Me.cboPlanMinute.SelectedIndexChanged, AddressOf Me.OnCalendarScrolled
        AddHandler Me.tmr_ScheduleActive.Tick, AddressOf Me.OnScheduleTimerTick
        ' -- end entries --
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlSetup)
        Me.Controls.Add(Me.pnlError)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        CType(Me.dgvListView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPlanDetails.ResumeLayout(False)
        Me.pnlPlanDetails.PerformLayout()
        Me.grpPlanEditor.ResumeLayout(False)
        Me.grpPlanEditor.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.monScheduleGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPlanEditorFrame.ResumeLayout(False)
        Me.pnlPlanEditorFrame.PerformLayout()
        Me.pnlScheduleList.ResumeLayout(False)
        Me.pnlScheduleList.PerformLayout()
        Me.pnlPlanning.ResumeLayout(False)
        Me.pnlPlanning.PerformLayout()
        Me.pnlScheduleHost.ResumeLayout(False)
        Me.pnlScheduleHost.PerformLayout()
        Me.grpRecordingParameters.ResumeLayout(False)
        Me.grpRecordingParameters.PerformLayout()
        Me.pnlLink2Output.ResumeLayout(False)
        Me.pnlLink2Output.PerformLayout()
        Me.pnlLink2Input.ResumeLayout(False)
        Me.pnlLink2Input.PerformLayout()
        Me.pnlSingleLink.ResumeLayout(False)
        Me.pnlSingleLink.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlSourceOutput2.ResumeLayout(False)
        Me.pnlSourceOutput2.PerformLayout()
        Me.pnlSourceInput2.ResumeLayout(False)
        Me.pnlSourceInput2.PerformLayout()
        Me.pnlSingleSource.ResumeLayout(False)
        Me.pnlSingleSource.PerformLayout()
        Me.pnlBottomCornerLogoMargin.ResumeLayout(False)
        Me.pnlBottomCornerLogoMargin.PerformLayout()
        CType(Me.pictureboxBottomCornerLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottomCornerLogo.ResumeLayout(False)
        Me.pnlBottomCornerLogo.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.trkVUGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVURight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVURightPeak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVULeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVULeftPeak, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVUMeter.ResumeLayout(False)
        Me.pnlVUMeter.PerformLayout()
        Me.panAudioOnly.ResumeLayout(False)
        Me.panAudioOnly.PerformLayout()
        Me.panPreviewVideoPaused0.ResumeLayout(False)
        Me.panPreviewVideoPaused0.PerformLayout()
        Me.panVideoPreviewLeft1.ResumeLayout(False)
        Me.panVideoPreviewLeft1.PerformLayout()
        Me.panVideoPreviewLeft0.ResumeLayout(False)
        Me.panVideoPreviewLeft0.PerformLayout()
        Me.pnlRecording.ResumeLayout(False)
        Me.pnlRecording.PerformLayout()
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlOptions.PerformLayout()
        Me.pnlPreview.ResumeLayout(False)
        Me.pnlPreview.PerformLayout()
        Me.pnlMainHost.ResumeLayout(False)
        Me.pnlMainHost.PerformLayout()
        Me.tp_Categories.ResumeLayout(False)
        Me.tp_Categories.PerformLayout()
        Me.tp_Publish.ResumeLayout(False)
        Me.tp_Publish.PerformLayout()
        Me.tp_Scheduler.ResumeLayout(False)
        Me.tp_Scheduler.PerformLayout()
        Me.tp_Misc.ResumeLayout(False)
        Me.tp_Misc.PerformLayout()
        Me.tp_Video2.ResumeLayout(False)
        Me.tp_Video2.PerformLayout()
        Me.tp_Video1.ResumeLayout(False)
        Me.tp_Video1.PerformLayout()
        Me.tp_Details.ResumeLayout(False)
        Me.tp_Details.PerformLayout()
        Me.grbSectionSpecifics.ResumeLayout(False)
        Me.grbSectionSpecifics.PerformLayout()
        Me.flpButtons.ResumeLayout(False)
        Me.flpButtons.PerformLayout()
        Me.grbEncodingManagerCommands.ResumeLayout(False)
        Me.grbEncodingManagerCommands.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.pnlLogin.ResumeLayout(False)
        Me.pnlLogin.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.grbServerSettings.ResumeLayout(False)
        Me.grbServerSettings.PerformLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.pnlError.ResumeLayout(False)
        Me.pnlError.PerformLayout()
        Me.pnlSetup.ResumeLayout(False)
        Me.pnlSetup.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        AddHandler Me.Load, AddressOf OnStartup
        ' The rest of the start follows OnStartup, unless one of its switches has already closed the program.
        AddHandler Me.Load, Sub(sender As Object, e As EventArgs)
                                If Me.IsDisposed Then Exit Sub
                                OnFormLoad(sender, e)
                                OnFormLoadSignIn(sender, e)
                            End Sub
        AddHandler Me.Shown, AddressOf HandleWindowStateChanged
        AddHandler Me.FormClosing, AddressOf OnFormClosing
        AddHandler Me.FormClosing, Sub(sender As Object, e As FormClosingEventArgs) subShineLight(Color_ShuttingDown)
        AddHandler Me.FormClosed, AddressOf OnFormClosed
        AddHandler Me.DragEnter, AddressOf SetDragEffect
        AddHandler Me.DragDrop, AddressOf HandleFileDrop
        AddHandler Me.ExitToolStripMenuItem.Click, Sub(sender As Object, e As EventArgs) Me.Close()
        AddHandler Me.AdvancedToolStrip.DropDownOpening, AddressOf UpdateMenuChecks
        AddHandler Me.mnuMonitoringDisplay.Click, Sub(sender As Object, e As EventArgs) Me.frmMonitoringDisplay.Visible = Not Me.mnuMonitoringDisplay.Checked
        AddHandler Me.mnuSecondaryDisplay.Click, Sub(sender As Object, e As EventArgs) Me.frmSecondaryDisplay.Visible = Not Me.mnuSecondaryDisplay.Checked
        AddHandler Me.frmSecondaryDisplay.TextChanged, AddressOf UpdateToolbarState
        AddHandler Me.frmMonitoringDisplay.TextChanged, AddressOf SetMenuCaption
        AddHandler Me.cboVideoQuality1.SelectedIndexChanged, AddressOf UpdateComboDetails
        AddHandler Me.cboVideoQuality2.SelectedIndexChanged, AddressOf UpdateComboDetails
        AddHandler Me.cboAudioQuality.SelectedIndexChanged, AddressOf ShowSelectedItemInfo
        AddHandler Me.chkUseInternalServer.CheckedChanged, AddressOf OnStreamingOptionChanged
        AddHandler Me.chkDisableDynamicStreaming.CheckedChanged, AddressOf OnStreamingOptionToggled
        AddHandler Me.btnReload.Click, AddressOf HandleReloadRequest
        AddHandler Me.btnStart.Click, AddressOf btnStart_Click
        AddHandler Me.WebView21.NavigationStarting, AddressOf OnWebViewNavigationStarting
        AddHandler Me.WebView21.WebMessageReceived, AddressOf OnWebMessageReceived
        AddHandler Me.WebView21.NavigationCompleted, AddressOf WebView21_NavigationCompleted
        AddHandler Me.WebView21.CoreWebView2InitializationCompleted, AddressOf WebView21_CoreWebView2InitializationCompleted
        AddHandler Me.tmrSignout.Tick, AddressOf OnSignoutTick
        AddHandler Me.tmrEncode.Tick, AddressOf OnRecordingTick
        AddHandler Me.btnStartRecording.Click, AddressOf HandleRecordToggle
        AddHandler Me.btnStartPreview.Click, AddressOf PrepareNewRecording
        AddHandler Me.btnPublish.Click, AddressOf OnPublishStopClick
        AddHandler Me.tabMain.SelectedIndexChanged, AddressOf OnRefreshRequested
        AddHandler Me.dgvListView.CellMouseClick, AddressOf OnGridCellClick
        AddHandler Me.dgvListView.KeyDown, AddressOf OnGridKeyDown
        AddHandler Me.txtServerAddress.Leave, AddressOf ShowOptionsDialog
        AddHandler Me.cboAddPermission.SelectedIndexChanged, AddressOf ApplyPermissionRestriction
        AddHandler Me.pnlBottomCornerLogo.Resize, AddressOf ApplyOffsetShift
        AddHandler Me.rbOption1.CheckedChanged, AddressOf OnFirstOptionChanged
        AddHandler Me.rbOption2.CheckedChanged, AddressOf OnSecondOptionChanged
        AddHandler Me.rbOption3.CheckedChanged, AddressOf OnThirdOptionChanged
        AddHandler Me.rbOption4.CheckedChanged, AddressOf OnFourthOptionChanged
        AddHandler Me.rbOption5.CheckedChanged, AddressOf OnFifthOptionChanged
        AddHandler Me.rbOption6.CheckedChanged, AddressOf OnSixthOptionChanged
        AddHandler Me.rbDualSource.CheckedChanged, AddressOf OnDualSourceChanged
        AddHandler Me.rbSingleSource.CheckedChanged, AddressOf OnSingleSourceChanged
        AddHandler Me.rbDualLink.CheckedChanged, AddressOf OnDualLinkChanged
        AddHandler Me.rbSingleLink.CheckedChanged, AddressOf OnSingleLinkChanged
        ' -- controls of devices --
        Me.btn_VideoSource1_Device_Config = New SynoNor.CustomButton()
        Me.btn_VideoSource2_Device_Config = New SynoNor.CustomButton()
        Me.btn_AudioSource_Config = New SynoNor.CustomButton()
        Me.rb_VideoSource1_NoVideo = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource1_UseDevice = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource1_UseScreen = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource1_UseNetwork = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource1_UseVideoFile = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource1_UseImageFile = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource2_UseDevice = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource2_UseScreen = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource2_UseNetwork = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource1_Screen_CaptureMonitor = New System.Windows.Forms.RadioButton()
        Me.rb_VideoSource2_Screen_CaptureMonitor = New System.Windows.Forms.RadioButton()
        Me.btn_Record_PauseResume = New SynoNor.CustomButton()
        Me.txt_Details_Title = New System.Windows.Forms.TextBox()
        Me.mi_DualEncodeMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mi_PictureInPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mi_EnableDiskSpaceChecking = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmr_Preview = New System.Windows.Forms.Timer(Me.components)
        Me.ll_VideoSource1_Screen_SelectRegion = New System.Windows.Forms.LinkLabel()
        Me.ll_VideoSource2_Screen_SelectRegion = New System.Windows.Forms.LinkLabel()
        Me.txt_VideoSource1_Screen_SelectedRegion = New System.Windows.Forms.TextBox()
        Me.txt_VideoSource2_Screen_SelectedRegion = New System.Windows.Forms.TextBox()
        '
        'tp_Video1: the screen region links and the boxes their chosen regions are handed back to
        '
        Me.tp_Video1.Controls.Add(Me.ll_VideoSource1_Screen_SelectRegion)
        Me.tp_Video1.Controls.Add(Me.txt_VideoSource1_Screen_SelectedRegion)
        Me.tp_Video1.Controls.Add(Me.ll_VideoSource2_Screen_SelectRegion)
        Me.tp_Video1.Controls.Add(Me.txt_VideoSource2_Screen_SelectedRegion)
        '
        'll_VideoSource1_Screen_SelectRegion
        '
        Me.ll_VideoSource1_Screen_SelectRegion.AutoSize = True
        Me.ll_VideoSource1_Screen_SelectRegion.Location = New System.Drawing.Point(10, 505)
        Me.ll_VideoSource1_Screen_SelectRegion.Name = "ll_VideoSource1_Screen_SelectRegion"
        Me.ll_VideoSource1_Screen_SelectRegion.Text = "Zone de l'écran"
        '
        'txt_VideoSource1_Screen_SelectedRegion
        '
        Me.txt_VideoSource1_Screen_SelectedRegion.Location = New System.Drawing.Point(220, 503)
        Me.txt_VideoSource1_Screen_SelectedRegion.Name = "txt_VideoSource1_Screen_SelectedRegion"
        Me.txt_VideoSource1_Screen_SelectedRegion.ReadOnly = True
        Me.txt_VideoSource1_Screen_SelectedRegion.Size = New System.Drawing.Size(200, 20)
        '
        'll_VideoSource2_Screen_SelectRegion
        '
        Me.ll_VideoSource2_Screen_SelectRegion.AutoSize = True
        Me.ll_VideoSource2_Screen_SelectRegion.Location = New System.Drawing.Point(10, 530)
        Me.ll_VideoSource2_Screen_SelectRegion.Name = "ll_VideoSource2_Screen_SelectRegion"
        Me.ll_VideoSource2_Screen_SelectRegion.Text = "Zone de l'écran 2"
        '
        'txt_VideoSource2_Screen_SelectedRegion
        '
        Me.txt_VideoSource2_Screen_SelectedRegion.Location = New System.Drawing.Point(220, 528)
        Me.txt_VideoSource2_Screen_SelectedRegion.Name = "txt_VideoSource2_Screen_SelectedRegion"
        Me.txt_VideoSource2_Screen_SelectedRegion.ReadOnly = True
        Me.txt_VideoSource2_Screen_SelectedRegion.Size = New System.Drawing.Size(200, 20)
        '
        'btn_VideoSource1_Device_Config
        '
        Me.btn_VideoSource1_Device_Config.Location = New System.Drawing.Point(10, 445)
        Me.btn_VideoSource1_Device_Config.Name = "btn_VideoSource1_Device_Config"
        Me.btn_VideoSource1_Device_Config.Size = New System.Drawing.Size(110, 23)
        Me.btn_VideoSource1_Device_Config.Text = "Réglages vidéo 1"
        '
        'btn_VideoSource2_Device_Config
        '
        Me.btn_VideoSource2_Device_Config.Location = New System.Drawing.Point(130, 445)
        Me.btn_VideoSource2_Device_Config.Name = "btn_VideoSource2_Device_Config"
        Me.btn_VideoSource2_Device_Config.Size = New System.Drawing.Size(110, 23)
        Me.btn_VideoSource2_Device_Config.Text = "Réglages vidéo 2"
        '
        'btn_AudioSource_Config
        '
        Me.btn_AudioSource_Config.Location = New System.Drawing.Point(250, 445)
        Me.btn_AudioSource_Config.Name = "btn_AudioSource_Config"
        Me.btn_AudioSource_Config.Size = New System.Drawing.Size(110, 23)
        Me.btn_AudioSource_Config.Text = "Réglages audio"
        '
        'rb_VideoSource1_NoVideo
        '
        Me.rb_VideoSource1_NoVideo.AutoSize = True
        Me.rb_VideoSource1_NoVideo.Location = New System.Drawing.Point(0, 0)
        Me.rb_VideoSource1_NoVideo.Name = "rb_VideoSource1_NoVideo"
        Me.rb_VideoSource1_NoVideo.Text = "Pas de vidéo"
        '
        'rb_VideoSource1_UseDevice
        '
        Me.rb_VideoSource1_UseDevice.AutoSize = True
        Me.rb_VideoSource1_UseDevice.Location = New System.Drawing.Point(150, 0)
        Me.rb_VideoSource1_UseDevice.Name = "rb_VideoSource1_UseDevice"
        Me.rb_VideoSource1_UseDevice.Text = "Périphérique"
        '
        'rb_VideoSource1_UseScreen
        '
        Me.rb_VideoSource1_UseScreen.AutoSize = True
        Me.rb_VideoSource1_UseScreen.Location = New System.Drawing.Point(300, 0)
        Me.rb_VideoSource1_UseScreen.Name = "rb_VideoSource1_UseScreen"
        Me.rb_VideoSource1_UseScreen.Text = "Écran"
        '
        'rb_VideoSource1_UseNetwork
        '
        Me.rb_VideoSource1_UseNetwork.AutoSize = True
        Me.rb_VideoSource1_UseNetwork.Location = New System.Drawing.Point(0, 25)
        Me.rb_VideoSource1_UseNetwork.Name = "rb_VideoSource1_UseNetwork"
        Me.rb_VideoSource1_UseNetwork.Text = "Réseau"
        '
        'rb_VideoSource1_UseVideoFile
        '
        Me.rb_VideoSource1_UseVideoFile.AutoSize = True
        Me.rb_VideoSource1_UseVideoFile.Location = New System.Drawing.Point(150, 25)
        Me.rb_VideoSource1_UseVideoFile.Name = "rb_VideoSource1_UseVideoFile"
        Me.rb_VideoSource1_UseVideoFile.Text = "Fichier vidéo"
        '
        'rb_VideoSource1_UseImageFile
        '
        Me.rb_VideoSource1_UseImageFile.AutoSize = True
        Me.rb_VideoSource1_UseImageFile.Location = New System.Drawing.Point(300, 25)
        Me.rb_VideoSource1_UseImageFile.Name = "rb_VideoSource1_UseImageFile"
        Me.rb_VideoSource1_UseImageFile.Text = "Image"
        '
        'rb_VideoSource2_UseDevice
        '
        Me.rb_VideoSource2_UseDevice.AutoSize = True
        Me.rb_VideoSource2_UseDevice.Location = New System.Drawing.Point(150, 0)
        Me.rb_VideoSource2_UseDevice.Name = "rb_VideoSource2_UseDevice"
        Me.rb_VideoSource2_UseDevice.Text = "Périphérique 2"
        '
        'rb_VideoSource2_UseScreen
        '
        Me.rb_VideoSource2_UseScreen.AutoSize = True
        Me.rb_VideoSource2_UseScreen.Location = New System.Drawing.Point(0, 0)
        Me.rb_VideoSource2_UseScreen.Name = "rb_VideoSource2_UseScreen"
        Me.rb_VideoSource2_UseScreen.Text = "Écran 2"
        '
        'rb_VideoSource2_UseNetwork
        '
        Me.rb_VideoSource2_UseNetwork.AutoSize = True
        Me.rb_VideoSource2_UseNetwork.Location = New System.Drawing.Point(300, 0)
        Me.rb_VideoSource2_UseNetwork.Name = "rb_VideoSource2_UseNetwork"
        Me.rb_VideoSource2_UseNetwork.Text = "Réseau 2"
        '
        'rb_VideoSource1_Screen_CaptureMonitor
        '
        Me.rb_VideoSource1_Screen_CaptureMonitor.Name = "rb_VideoSource1_Screen_CaptureMonitor"
        '
        'rb_VideoSource2_Screen_CaptureMonitor
        '
        Me.rb_VideoSource2_Screen_CaptureMonitor.Name = "rb_VideoSource2_Screen_CaptureMonitor"
        '
        'btn_Record_PauseResume
        '
        Me.btn_Record_PauseResume.Text = "str26456"
        Me.btn_Record_PauseResume.Name = "btn_Record_PauseResume"
        '
        'txt_Details_Title
        '
        Me.txt_Details_Title.Name = "txt_Details_Title"
        '
        'mi_DualEncodeMode
        '
        Me.mi_DualEncodeMode.CheckOnClick = True
        Me.mi_DualEncodeMode.Name = "mi_DualEncodeMode"
        Me.mi_DualEncodeMode.Tag = "DualEncodeMode"
        Me.mi_DualEncodeMode.Text = "Double encodage"
        '
        'mi_PictureInPicture
        '
        Me.mi_PictureInPicture.CheckOnClick = True
        Me.mi_PictureInPicture.Name = "mi_PictureInPicture"
        Me.mi_PictureInPicture.Tag = "PictureInPicture"
        Me.mi_PictureInPicture.Text = "Image dans l'image"
        '
        'mi_EnableDiskSpaceChecking
        '
        Me.mi_EnableDiskSpaceChecking.CheckOnClick = True
        Me.mi_EnableDiskSpaceChecking.Name = "mi_EnableDiskSpaceChecking"
        Me.mi_EnableDiskSpaceChecking.Tag = "EnableDiskSpaceChecking"
        Me.mi_EnableDiskSpaceChecking.Text = "Vérifier l'espace disque"
        '
        'btnStartRecording: HandleRecordToggle starts a recording while the button shows this text
        '
        Me.btnStartRecording.Text = "str26400"
        '
        'ddPreviewSettings0, ddPreviewSettings1, ddPreviewSizes0, ddPreviewSizes1: the preview presets InitializeApplication reads, 320 wide (the value) and 180 high (the count of the size's list)
        '
        Me.ddPreviewSettings0.Items.Add(New SynoNor.ComboboxItem("320", "320", System.Collections.ArrayList.Repeat(0, 320), Nothing))
        Me.ddPreviewSettings0.SelectedIndex = 0
        Me.ddPreviewSettings1.Items.Add(New SynoNor.ComboboxItem("320", "320", System.Collections.ArrayList.Repeat(0, 320), Nothing))
        Me.ddPreviewSettings1.SelectedIndex = 0
        Me.ddPreviewSizes0.Items.Add(New SynoNor.ComboboxItem("1.0", "1.0", System.Collections.ArrayList.Repeat(0, 180), Nothing))
        Me.ddPreviewSizes0.SelectedIndex = 0
        Me.ddPreviewSizes1.Items.Add(New SynoNor.ComboboxItem("1.0", "1.0", System.Collections.ArrayList.Repeat(0, 180), Nothing))
        Me.ddPreviewSizes1.SelectedIndex = 0
        AddHandler Me.btn_VideoSource1_Device_Config.Click, AddressOf SelectCaptureDevice
        AddHandler Me.btn_VideoSource2_Device_Config.Click, AddressOf SelectCaptureDevice
        AddHandler Me.btn_AudioSource_Config.Click, AddressOf SelectCaptureDevice
        AddHandler Me.ddVideoSources0.SelectedIndexChanged, AddressOf UpdateControlStates
        AddHandler Me.ddVideoSources1.SelectedIndexChanged, AddressOf UpdateControlStates
        AddHandler Me.chkAudioOnly.CheckedChanged, AddressOf chkAudioOnly_CheckedChanged
        AddHandler Me.cboAudioDevice.SelectedIndexChanged, AddressOf ddAudioDevices1_SelectedIndexChanged
        AddHandler Me.ll_VideoSource1_Screen_SelectRegion.LinkClicked, AddressOf OpenSelectRegion
        AddHandler Me.ll_VideoSource1_Screen_SelectRegion.LinkClicked, AddressOf OnSelectRegionChanged
        AddHandler Me.ll_VideoSource2_Screen_SelectRegion.LinkClicked, AddressOf OpenSelectRegion
        AddHandler Me.ll_VideoSource2_Screen_SelectRegion.LinkClicked, AddressOf OnSelectRegionChanged
        ' -- end devices --
        ' -- controls of recording --
        Me.lbl_Record_Status = New System.Windows.Forms.Label()
        Me.pnl_PTZ1 = New System.Windows.Forms.Panel()
        Me.pnl_PTZ2 = New System.Windows.Forms.Panel()
        Me.rb_AudioSource_EncodeOnVideoStream1 = New System.Windows.Forms.RadioButton()
        Me.chk_VideoSource1_Network_Device_CaptureAudioIfAvailable = New System.Windows.Forms.CheckBox()
        Me.chk_VideoSource2_Network_Device_CaptureAudioIfAvailable = New System.Windows.Forms.CheckBox()
        Me.chk_VideoSource1_Network_Device_PTZ = New System.Windows.Forms.CheckBox()
        Me.chk_VideoSource2_Network_Device_PTZ = New System.Windows.Forms.CheckBox()
        '
        'lbl_Record_Status
        '
        Me.lbl_Record_Status.AutoSize = True
        Me.lbl_Record_Status.Name = "lbl_Record_Status"
        '
        'pnl_PTZ1
        '
        Me.pnl_PTZ1.Name = "pnl_PTZ1"
        Me.pnl_PTZ1.Visible = False
        '
        'pnl_PTZ2
        '
        Me.pnl_PTZ2.Name = "pnl_PTZ2"
        Me.pnl_PTZ2.Visible = False
        '
        'rb_AudioSource_EncodeOnVideoStream1
        '
        Me.rb_AudioSource_EncodeOnVideoStream1.AutoSize = True
        Me.rb_AudioSource_EncodeOnVideoStream1.Checked = True
        Me.rb_AudioSource_EncodeOnVideoStream1.Name = "rb_AudioSource_EncodeOnVideoStream1"
        '
        'chk_VideoSource1_Network_Device_CaptureAudioIfAvailable
        '
        Me.chk_VideoSource1_Network_Device_CaptureAudioIfAvailable.AutoSize = True
        Me.chk_VideoSource1_Network_Device_CaptureAudioIfAvailable.Name = "chk_VideoSource1_Network_Device_CaptureAudioIfAvailable"
        '
        'chk_VideoSource2_Network_Device_CaptureAudioIfAvailable
        '
        Me.chk_VideoSource2_Network_Device_CaptureAudioIfAvailable.AutoSize = True
        Me.chk_VideoSource2_Network_Device_CaptureAudioIfAvailable.Name = "chk_VideoSource2_Network_Device_CaptureAudioIfAvailable"
        '
        'chk_VideoSource1_Network_Device_PTZ
        '
        Me.chk_VideoSource1_Network_Device_PTZ.AutoSize = True
        Me.chk_VideoSource1_Network_Device_PTZ.Name = "chk_VideoSource1_Network_Device_PTZ"
        '
        'chk_VideoSource2_Network_Device_PTZ
        '
        Me.chk_VideoSource2_Network_Device_PTZ.AutoSize = True
        Me.chk_VideoSource2_Network_Device_PTZ.Name = "chk_VideoSource2_Network_Device_PTZ"
        ' -- end recording --
        ' -- placement of the blocks' controls (ui) --
        Me.pnl_VideoSource1ParentContainer = New System.Windows.Forms.Panel()
        Me.pnl_VideoSource2ParentContainer = New System.Windows.Forms.Panel()
        Me.pnl_TP_VideoSource1_UseScreen = New System.Windows.Forms.Panel()
        Me.pnl_TPVideoSource_Network_AddDevice1 = New SynoNor.CustomPanel()
        Me.pnl_TPVideoSource_Network_AddDevice2 = New SynoNor.CustomPanel()
        '
        'pnl_VideoSource1ParentContainer
        '
        Me.pnl_VideoSource1ParentContainer.Controls.Add(Me.rb_VideoSource1_NoVideo)
        Me.pnl_VideoSource1ParentContainer.Controls.Add(Me.rb_VideoSource1_UseDevice)
        Me.pnl_VideoSource1ParentContainer.Controls.Add(Me.rb_VideoSource1_UseScreen)
        Me.pnl_VideoSource1ParentContainer.Controls.Add(Me.rb_VideoSource1_UseNetwork)
        Me.pnl_VideoSource1ParentContainer.Controls.Add(Me.rb_VideoSource1_UseVideoFile)
        Me.pnl_VideoSource1ParentContainer.Controls.Add(Me.rb_VideoSource1_UseImageFile)
        Me.pnl_VideoSource1ParentContainer.Location = New Point(480, 185)
        Me.pnl_VideoSource1ParentContainer.Name = "pnl_VideoSource1ParentContainer"
        Me.pnl_VideoSource1ParentContainer.Size = New Size(105, 135)
        Me.rb_VideoSource1_NoVideo.Location = New Point(0, 0)
        Me.rb_VideoSource1_NoVideo.Text = "Sans vidéo"
        Me.rb_VideoSource1_UseDevice.Location = New Point(0, 22)
        Me.rb_VideoSource1_UseDevice.Text = "Appareil 1"
        Me.rb_VideoSource1_UseScreen.Location = New Point(0, 44)
        Me.rb_VideoSource1_UseScreen.Text = "Écran 1"
        Me.rb_VideoSource1_UseNetwork.Location = New Point(0, 66)
        Me.rb_VideoSource1_UseNetwork.Text = "Réseau 1"
        Me.rb_VideoSource1_UseVideoFile.Location = New Point(0, 88)
        Me.rb_VideoSource1_UseVideoFile.Text = "Fichier vidéo"
        Me.rb_VideoSource1_UseImageFile.Location = New Point(0, 110)
        Me.rb_VideoSource1_UseImageFile.Text = "Image"
        '
        'pnl_VideoSource2ParentContainer
        '
        Me.pnl_VideoSource2ParentContainer.Controls.Add(Me.rb_VideoSource2_UseDevice)
        Me.pnl_VideoSource2ParentContainer.Controls.Add(Me.rb_VideoSource2_UseScreen)
        Me.pnl_VideoSource2ParentContainer.Controls.Add(Me.rb_VideoSource2_UseNetwork)
        Me.pnl_VideoSource2ParentContainer.Location = New Point(590, 185)
        Me.pnl_VideoSource2ParentContainer.Name = "pnl_VideoSource2ParentContainer"
        Me.pnl_VideoSource2ParentContainer.Size = New Size(100, 70)
        Me.rb_VideoSource2_UseDevice.Location = New Point(0, 0)
        Me.rb_VideoSource2_UseDevice.Text = "Appareil 2"
        Me.rb_VideoSource2_UseScreen.Location = New Point(0, 22)
        Me.rb_VideoSource2_UseScreen.Text = "Écran 2"
        Me.rb_VideoSource2_UseNetwork.Location = New Point(0, 44)
        Me.rb_VideoSource2_UseNetwork.Text = "Réseau 2"
        '
        'pnl_TP_VideoSource1_UseScreen
        '
        Me.pnl_TP_VideoSource1_UseScreen.Controls.Add(Me.rb_VideoSource1_Screen_CaptureMonitor)
        Me.pnl_TP_VideoSource1_UseScreen.Location = New Point(590, 260)
        Me.pnl_TP_VideoSource1_UseScreen.Name = "pnl_TP_VideoSource1_UseScreen"
        Me.pnl_TP_VideoSource1_UseScreen.Size = New Size(100, 22)
        Me.rb_VideoSource1_Screen_CaptureMonitor.Text = "Écran entier 1"
        '
        'tp_Video1: device settings buttons, audio on stream 1, network sources
        '
        Me.tp_Video1.Controls.Add(Me.pnl_VideoSource1ParentContainer)
        Me.tp_Video1.Controls.Add(Me.pnl_VideoSource2ParentContainer)
        Me.tp_Video1.Controls.Add(Me.pnl_TP_VideoSource1_UseScreen)
        Me.tp_Video1.Controls.Add(Me.btn_VideoSource1_Device_Config)
        Me.tp_Video1.Controls.Add(Me.btn_VideoSource2_Device_Config)
        Me.tp_Video1.Controls.Add(Me.btn_AudioSource_Config)
        Me.tp_Video1.Controls.Add(Me.rb_AudioSource_EncodeOnVideoStream1)
        Me.tp_Video1.Controls.Add(Me.cb_VideoSource1_Network_AddressList)
        Me.tp_Video1.Controls.Add(Me.txt_VideoSource1_Network_SelectedDBIDorURL)
        Me.tp_Video1.Controls.Add(Me.lbl_VideoSource1_Network_Device_NoDevicesPresent)
        Me.tp_Video1.Controls.Add(Me.chk_VideoSource1_Network_Device_CaptureAudioIfAvailable)
        Me.tp_Video1.Controls.Add(Me.chk_VideoSource1_Network_Device_PTZ)
        Me.tp_Video1.Controls.Add(Me.cb_VideoSource2_Network_AddressList)
        Me.tp_Video1.Controls.Add(Me.txt_VideoSource2_Network_SelectedDBIDorURL)
        Me.tp_Video1.Controls.Add(Me.lbl_VideoSource2_Network_Device_NoDevicesPresent)
        Me.tp_Video1.Controls.Add(Me.chk_VideoSource2_Network_Device_CaptureAudioIfAvailable)
        Me.tp_Video1.Controls.Add(Me.chk_VideoSource2_Network_Device_PTZ)
        Me.btn_VideoSource1_Device_Config.Location = New Point(10, 360)
        Me.btn_VideoSource1_Device_Config.Size = New Size(150, 24)
        Me.btn_VideoSource1_Device_Config.Text = "Réglages vidéo 1"
        Me.btn_VideoSource2_Device_Config.Location = New Point(170, 360)
        Me.btn_VideoSource2_Device_Config.Size = New Size(150, 24)
        Me.btn_VideoSource2_Device_Config.Text = "Réglages vidéo 2"
        Me.btn_AudioSource_Config.Location = New Point(470, 148)
        Me.btn_AudioSource_Config.Size = New Size(100, 24)
        Me.btn_AudioSource_Config.Text = "Réglages audio"
        Me.rb_AudioSource_EncodeOnVideoStream1.Location = New Point(330, 362)
        Me.rb_AudioSource_EncodeOnVideoStream1.Text = "Audio sur le flux 1"
        Me.cb_VideoSource1_Network_AddressList.Location = New Point(10, 395)
        Me.cb_VideoSource1_Network_AddressList.Size = New Size(200, 21)
        Me.txt_VideoSource1_Network_SelectedDBIDorURL.Location = New Point(220, 395)
        Me.txt_VideoSource1_Network_SelectedDBIDorURL.Size = New Size(200, 20)
        Me.lbl_VideoSource1_Network_Device_NoDevicesPresent.Location = New Point(430, 398)
        Me.lbl_VideoSource1_Network_Device_NoDevicesPresent.Text = "Aucun appareil réseau"
        Me.chk_VideoSource1_Network_Device_CaptureAudioIfAvailable.Location = New Point(10, 420)
        Me.chk_VideoSource1_Network_Device_CaptureAudioIfAvailable.Text = "Audio du réseau 1"
        Me.chk_VideoSource1_Network_Device_PTZ.Location = New Point(220, 420)
        Me.chk_VideoSource1_Network_Device_PTZ.Text = "PTZ 1"
        Me.cb_VideoSource2_Network_AddressList.Location = New Point(10, 450)
        Me.cb_VideoSource2_Network_AddressList.Size = New Size(200, 21)
        Me.txt_VideoSource2_Network_SelectedDBIDorURL.Location = New Point(220, 450)
        Me.txt_VideoSource2_Network_SelectedDBIDorURL.Size = New Size(200, 20)
        Me.lbl_VideoSource2_Network_Device_NoDevicesPresent.Location = New Point(430, 453)
        Me.lbl_VideoSource2_Network_Device_NoDevicesPresent.Text = "Aucun appareil réseau"
        Me.chk_VideoSource2_Network_Device_CaptureAudioIfAvailable.Location = New Point(10, 475)
        Me.chk_VideoSource2_Network_Device_CaptureAudioIfAvailable.Text = "Audio du réseau 2"
        Me.chk_VideoSource2_Network_Device_PTZ.Location = New Point(220, 475)
        Me.chk_VideoSource2_Network_Device_PTZ.Text = "PTZ 2"
        '
        'pnl_TPVideoQuality1_PresetEditor, pnl_TPVideoQuality2_PresetEditor (tp_Video2)
        '
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.Add(Me.cb_VideoSource1_Quality_PresetEditor)
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.Add(Me.txt_VideoSource1_Quality_PresetName)
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.Add(Me.cb_VideoSource1_Preset_Framerate)
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.Add(Me.cb_VideoSource1_Preset_Bitrate)
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.Add(Me.cb_VideoSource1_Preset_OutputWidth)
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.Add(Me.cb_VideoSource1_Preset_ConstantBitrate)
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.Add(Me.btn_VideoSource1_Quality_AddPreset_Save)
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.Add(Me.btn_VideoSource1_Quality_AddPreset_Close)
        Me.pnl_TPVideoQuality1_PresetEditor.Controls.Add(Me.ll_VideoSource1_Quality_RemovePreset)
        Me.pnl_TPVideoQuality1_PresetEditor.Location = New Point(10, 345)
        Me.pnl_TPVideoQuality1_PresetEditor.Size = New Size(330, 115)
        Me.cb_VideoSource1_Quality_PresetEditor.Location = New Point(5, 5)
        Me.cb_VideoSource1_Quality_PresetEditor.Size = New Size(150, 21)
        Me.txt_VideoSource1_Quality_PresetName.Location = New Point(165, 5)
        Me.txt_VideoSource1_Quality_PresetName.Size = New Size(155, 20)
        Me.cb_VideoSource1_Preset_Framerate.Location = New Point(5, 32)
        Me.cb_VideoSource1_Preset_Framerate.Size = New Size(95, 21)
        Me.cb_VideoSource1_Preset_Bitrate.Location = New Point(110, 32)
        Me.cb_VideoSource1_Preset_Bitrate.Size = New Size(95, 21)
        Me.cb_VideoSource1_Preset_OutputWidth.Location = New Point(215, 32)
        Me.cb_VideoSource1_Preset_OutputWidth.Size = New Size(95, 21)
        Me.cb_VideoSource1_Preset_ConstantBitrate.Location = New Point(5, 60)
        Me.btn_VideoSource1_Quality_AddPreset_Save.Location = New Point(5, 86)
        Me.btn_VideoSource1_Quality_AddPreset_Save.Size = New Size(100, 24)
        Me.btn_VideoSource1_Quality_AddPreset_Close.Location = New Point(115, 86)
        Me.btn_VideoSource1_Quality_AddPreset_Close.Size = New Size(100, 24)
        Me.ll_VideoSource1_Quality_RemovePreset.Location = New Point(225, 90)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.Add(Me.cb_VideoSource2_Quality_PresetEditor)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.Add(Me.txt_VideoSource2_Quality_PresetName)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.Add(Me.cb_VideoSource2_Preset_Framerate)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.Add(Me.cb_VideoSource2_Preset_Bitrate)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.Add(Me.cb_VideoSource2_Preset_OutputWidth)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.Add(Me.cb_VideoSource2_Preset_ConstantBitrate)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.Add(Me.btn_VideoSource2_Quality_AddPreset_Save)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.Add(Me.btn_VideoSource2_Quality_AddPreset_Close)
        Me.pnl_TPVideoQuality2_PresetEditor.Controls.Add(Me.ll_VideoSource2_Quality_RemovePreset)
        Me.pnl_TPVideoQuality2_PresetEditor.Location = New Point(350, 345)
        Me.pnl_TPVideoQuality2_PresetEditor.Size = New Size(330, 115)
        Me.cb_VideoSource2_Quality_PresetEditor.Location = New Point(5, 5)
        Me.cb_VideoSource2_Quality_PresetEditor.Size = New Size(150, 21)
        Me.txt_VideoSource2_Quality_PresetName.Location = New Point(165, 5)
        Me.txt_VideoSource2_Quality_PresetName.Size = New Size(155, 20)
        Me.cb_VideoSource2_Preset_Framerate.Location = New Point(5, 32)
        Me.cb_VideoSource2_Preset_Framerate.Size = New Size(95, 21)
        Me.cb_VideoSource2_Preset_Bitrate.Location = New Point(110, 32)
        Me.cb_VideoSource2_Preset_Bitrate.Size = New Size(95, 21)
        Me.cb_VideoSource2_Preset_OutputWidth.Location = New Point(215, 32)
        Me.cb_VideoSource2_Preset_OutputWidth.Size = New Size(95, 21)
        Me.cb_VideoSource2_Preset_ConstantBitrate.Location = New Point(5, 60)
        Me.btn_VideoSource2_Quality_AddPreset_Save.Location = New Point(5, 86)
        Me.btn_VideoSource2_Quality_AddPreset_Save.Size = New Size(100, 24)
        Me.btn_VideoSource2_Quality_AddPreset_Close.Location = New Point(115, 86)
        Me.btn_VideoSource2_Quality_AddPreset_Close.Size = New Size(100, 24)
        Me.ll_VideoSource2_Quality_RemovePreset.Location = New Point(225, 90)
        Me.tp_Video2.Controls.Add(Me.pnl_TPVideoQuality1_PresetEditor)
        Me.tp_Video2.Controls.Add(Me.pnl_TPVideoQuality2_PresetEditor)
        Me.tp_Video2.Controls.Add(Me.rb_VideoSource2_Screen_CaptureMonitor)
        Me.rb_VideoSource2_Screen_CaptureMonitor.Location = New Point(430, 252)
        Me.rb_VideoSource2_Screen_CaptureMonitor.Text = "Écran entier 2"
        '
        'pnl_TPVideoSource_Network_AddDevice1, pnl_TPVideoSource_Network_AddDevice2 (tp_Misc)
        '
        Me.pnl_TPVideoSource_Network_AddDevice1.Controls.Add(Me.cb_VideoSource1_Network_EditPresets_AddressList)
        Me.pnl_TPVideoSource_Network_AddDevice1.Controls.Add(Me.txt_VideoSource1_Network_EditPresets_DeviceName)
        Me.pnl_TPVideoSource_Network_AddDevice1.Controls.Add(Me.txt_VideoSource1_Network_EditPresets_DeviceURL)
        Me.pnl_TPVideoSource_Network_AddDevice1.Controls.Add(Me.txt_VideoSource1_Network_EditPresets_DeviceUsername)
        Me.pnl_TPVideoSource_Network_AddDevice1.Controls.Add(Me.txt_VideoSource1_Network_EditPresets_DevicePassword)
        Me.pnl_TPVideoSource_Network_AddDevice1.Controls.Add(Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice)
        Me.pnl_TPVideoSource_Network_AddDevice1.Controls.Add(Me.ll_VideoSource1_Network_EditPresets_RemovePreset)
        Me.pnl_TPVideoSource_Network_AddDevice1.Location = New Point(10, 180)
        Me.pnl_TPVideoSource_Network_AddDevice1.Name = "pnl_TPVideoSource_Network_AddDevice1"
        Me.pnl_TPVideoSource_Network_AddDevice1.Size = New Size(330, 115)
        Me.cb_VideoSource1_Network_EditPresets_AddressList.Location = New Point(5, 5)
        Me.cb_VideoSource1_Network_EditPresets_AddressList.Size = New Size(150, 21)
        Me.txt_VideoSource1_Network_EditPresets_DeviceName.Location = New Point(165, 5)
        Me.txt_VideoSource1_Network_EditPresets_DeviceName.Size = New Size(155, 20)
        Me.txt_VideoSource1_Network_EditPresets_DeviceURL.Location = New Point(5, 32)
        Me.txt_VideoSource1_Network_EditPresets_DeviceURL.Size = New Size(315, 20)
        Me.txt_VideoSource1_Network_EditPresets_DeviceUsername.Location = New Point(5, 59)
        Me.txt_VideoSource1_Network_EditPresets_DeviceUsername.Size = New Size(155, 20)
        Me.txt_VideoSource1_Network_EditPresets_DevicePassword.Location = New Point(165, 59)
        Me.txt_VideoSource1_Network_EditPresets_DevicePassword.Size = New Size(155, 20)
        Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice.Location = New Point(5, 86)
        Me.btn_VideoSource1_Network_EditPresets_Device_SaveDevice.Size = New Size(100, 24)
        Me.ll_VideoSource1_Network_EditPresets_RemovePreset.Location = New Point(115, 90)
        Me.pnl_TPVideoSource_Network_AddDevice2.Controls.Add(Me.cb_VideoSource2_Network_EditPresets_AddressList)
        Me.pnl_TPVideoSource_Network_AddDevice2.Controls.Add(Me.txt_VideoSource2_Network_EditPresets_DeviceName)
        Me.pnl_TPVideoSource_Network_AddDevice2.Controls.Add(Me.txt_VideoSource2_Network_EditPresets_DeviceURL)
        Me.pnl_TPVideoSource_Network_AddDevice2.Controls.Add(Me.txt_VideoSource2_Network_EditPresets_DeviceUsername)
        Me.pnl_TPVideoSource_Network_AddDevice2.Controls.Add(Me.txt_VideoSource2_Network_EditPresets_DevicePassword)
        Me.pnl_TPVideoSource_Network_AddDevice2.Controls.Add(Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice)
        Me.pnl_TPVideoSource_Network_AddDevice2.Controls.Add(Me.ll_VideoSource2_Network_EditPresets_RemovePreset)
        Me.pnl_TPVideoSource_Network_AddDevice2.Location = New Point(350, 180)
        Me.pnl_TPVideoSource_Network_AddDevice2.Name = "pnl_TPVideoSource_Network_AddDevice2"
        Me.pnl_TPVideoSource_Network_AddDevice2.Size = New Size(330, 115)
        Me.cb_VideoSource2_Network_EditPresets_AddressList.Location = New Point(5, 5)
        Me.cb_VideoSource2_Network_EditPresets_AddressList.Size = New Size(150, 21)
        Me.txt_VideoSource2_Network_EditPresets_DeviceName.Location = New Point(165, 5)
        Me.txt_VideoSource2_Network_EditPresets_DeviceName.Size = New Size(155, 20)
        Me.txt_VideoSource2_Network_EditPresets_DeviceURL.Location = New Point(5, 32)
        Me.txt_VideoSource2_Network_EditPresets_DeviceURL.Size = New Size(315, 20)
        Me.txt_VideoSource2_Network_EditPresets_DeviceUsername.Location = New Point(5, 59)
        Me.txt_VideoSource2_Network_EditPresets_DeviceUsername.Size = New Size(155, 20)
        Me.txt_VideoSource2_Network_EditPresets_DevicePassword.Location = New Point(165, 59)
        Me.txt_VideoSource2_Network_EditPresets_DevicePassword.Size = New Size(155, 20)
        Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice.Location = New Point(5, 86)
        Me.btn_VideoSource2_Network_EditPresets_Device_SaveDevice.Size = New Size(100, 24)
        Me.ll_VideoSource2_Network_EditPresets_RemovePreset.Location = New Point(115, 90)
        Me.grpRecordingParameters.Controls.Add(Me.pnl_TPVideoSource_Network_AddDevice1)
        Me.grpRecordingParameters.Controls.Add(Me.pnl_TPVideoSource_Network_AddDevice2)
        '
        'tp_Details, toolbar, menus, account, scheduler, status bar
        '
        Me.pnlRecording.Size = New Size(600, 145)
        Me.pnlRecording.Controls.Add(Me.lbl_Record_Status)
        Me.pnlRecording.Controls.Add(Me.txt_Details_Title)
        Me.lbl_Record_Status.Location = New Point(10, 125)
        Me.txt_Details_Title.Location = New Point(330, 108)
        Me.txt_Details_Title.Size = New Size(300, 20)
        Me.pnlPreview.Controls.Add(Me.pnl_PTZ1)
        Me.pnlPreview.Controls.Add(Me.pnl_PTZ2)
        Me.pnl_PTZ1.Location = New Point(10, 295)
        Me.pnl_PTZ1.Size = New Size(320, 30)
        Me.pnl_PTZ2.Location = New Point(340, 295)
        Me.pnl_PTZ2.Size = New Size(320, 30)
        Me.flpButtons.Controls.Add(Me.btn_Record_PauseResume)
        Me.flpButtons.Controls.SetChildIndex(Me.btn_Record_PauseResume, 1)
        Me.btn_Record_PauseResume.Size = New Size(90, 26)
        Me.SettingsToolStrip.DropDownItems.AddRange(New ToolStripItem() {Me.mi_DualEncodeMode, Me.mi_PictureInPicture})
        Me.AdvancedToolStrip.DropDownItems.Add(Me.mi_EnableDiskSpaceChecking)
        Me.mi_DualEncodeMode.Text = "Double encodage"
        Me.mi_PictureInPicture.Text = "Image dans l'image"
        Me.mi_EnableDiskSpaceChecking.Text = "Vérifier l'espace disque"
        Me.grbSectionSpecifics.Controls.Add(Me.cboSubEventDates)
        Me.grbSectionSpecifics.Controls.Add(Me.grpProgressLight)
        Me.cboSubEventDates.Location = New Point(10, 97)
        Me.cboSubEventDates.Size = New Size(200, 21)
        Me.grpProgressLight.Location = New Point(215, 90)
        Me.grpProgressLight.Size = New Size(75, 40)
        Me.StatusStrip1.Items.Add(Me.tsslStatus)
        ' -- end placement --
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ' -- declarations of startq --
    Friend WithEvents cboSubEventDates As System.Windows.Forms.ComboBox
    Friend WithEvents grpProgressLight As System.Windows.Forms.GroupBox
    Friend WithEvents tsslStatus As System.Windows.Forms.ToolStripStatusLabel
End Class
