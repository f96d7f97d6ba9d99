Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tmr_Encoding As System.Windows.Forms.Timer
    Friend WithEvents btn_Record_StartStop As SynoNor.CustomButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_AudioSource_Config As SynoNor.CustomButton
    Friend WithEvents tb_AudioSource_Volume As System.Windows.Forms.TrackBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rb_VideoSource1_UseScreen As System.Windows.Forms.RadioButton
    Friend WithEvents rb_VideoSource1_UseNetwork As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pb_VULeft As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_VULeftContainer As System.Windows.Forms.Panel
    Friend WithEvents pb_VULeftRed As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_TPAudioSource As System.Windows.Forms.Panel
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tc_Main As System.Windows.Forms.TabControl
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
    Friend WithEvents pnl_Preview1 As System.Windows.Forms.Panel
    Friend WithEvents pnl_Preview2 As System.Windows.Forms.Panel
    Friend WithEvents cd_ChromaKey As System.Windows.Forms.ColorDialog
    Friend WithEvents Label66 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SuspendLayout()
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SynoNor"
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
        '
        'btn_VideoSource1_Device_Config
        '
        Me.btn_VideoSource1_Device_Config.Name = "btn_VideoSource1_Device_Config"
        '
        'btn_VideoSource2_Device_Config
        '
        Me.btn_VideoSource2_Device_Config.Name = "btn_VideoSource2_Device_Config"
        '
        'btn_AudioSource_Config
        '
        Me.btn_AudioSource_Config.Name = "btn_AudioSource_Config"
        '
        'rb_VideoSource1_NoVideo
        '
        Me.rb_VideoSource1_NoVideo.Name = "rb_VideoSource1_NoVideo"
        '
        'rb_VideoSource1_UseDevice
        '
        Me.rb_VideoSource1_UseDevice.Name = "rb_VideoSource1_UseDevice"
        '
        'rb_VideoSource1_UseScreen
        '
        Me.rb_VideoSource1_UseScreen.Name = "rb_VideoSource1_UseScreen"
        '
        'rb_VideoSource1_UseNetwork
        '
        Me.rb_VideoSource1_UseNetwork.Name = "rb_VideoSource1_UseNetwork"
        '
        'rb_VideoSource1_UseVideoFile
        '
        Me.rb_VideoSource1_UseVideoFile.Name = "rb_VideoSource1_UseVideoFile"
        '
        'rb_VideoSource1_UseImageFile
        '
        Me.rb_VideoSource1_UseImageFile.Name = "rb_VideoSource1_UseImageFile"
        '
        'rb_VideoSource2_UseDevice
        '
        Me.rb_VideoSource2_UseDevice.Name = "rb_VideoSource2_UseDevice"
        '
        'rb_VideoSource2_UseScreen
        '
        Me.rb_VideoSource2_UseScreen.Name = "rb_VideoSource2_UseScreen"
        '
        'rb_VideoSource2_UseNetwork
        '
        Me.rb_VideoSource2_UseNetwork.Name = "rb_VideoSource2_UseNetwork"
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
        '
        'mi_PictureInPicture
        '
        Me.mi_PictureInPicture.CheckOnClick = True
        Me.mi_PictureInPicture.Name = "mi_PictureInPicture"
        '
        'mi_EnableDiskSpaceChecking
        '
        Me.mi_EnableDiskSpaceChecking.CheckOnClick = True
        Me.mi_EnableDiskSpaceChecking.Name = "mi_EnableDiskSpaceChecking"
        '
        'btnStartRecording: HandleRecordToggle starts a recording while the button shows this text
        '
        Me.btnStartRecording.Text = "str26400"
        '
        'ddPreviewSettings0, ddPreviewSettings1, ddPreviewSizes0, ddPreviewSizes1: the preview presets InitializeApplication reads
        '
        Me.ddPreviewSettings0.Items.Add(New SynoNor.ComboboxItem("320", "320", New System.Collections.ArrayList(), Nothing))
        Me.ddPreviewSettings0.SelectedIndex = 0
        Me.ddPreviewSettings1.Items.Add(New SynoNor.ComboboxItem("320", "320", New System.Collections.ArrayList(), Nothing))
        Me.ddPreviewSettings1.SelectedIndex = 0
        Me.ddPreviewSizes0.Items.Add(New SynoNor.ComboboxItem("1.0", "1.0", New System.Collections.ArrayList(), Nothing))
        Me.ddPreviewSizes0.SelectedIndex = 0
        Me.ddPreviewSizes1.Items.Add(New SynoNor.ComboboxItem("1.0", "1.0", New System.Collections.ArrayList(), Nothing))
        Me.ddPreviewSizes1.SelectedIndex = 0
        AddHandler Me.btn_VideoSource1_Device_Config.Click, AddressOf SelectCaptureDevice
        AddHandler Me.btn_VideoSource2_Device_Config.Click, AddressOf SelectCaptureDevice
        AddHandler Me.btn_AudioSource_Config.Click, AddressOf SelectCaptureDevice
        AddHandler Me.ddVideoSources0.SelectedIndexChanged, AddressOf UpdateControlStates
        AddHandler Me.ddVideoSources1.SelectedIndexChanged, AddressOf UpdateControlStates
        AddHandler Me.chkAudioOnly.CheckedChanged, AddressOf chkAudioOnly_CheckedChanged
        AddHandler Me.cboAudioDevice.SelectedIndexChanged, AddressOf ddAudioDevices1_SelectedIndexChanged
        ' -- end devices --
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
