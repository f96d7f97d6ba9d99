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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
