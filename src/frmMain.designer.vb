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
        Me.rb_VideoSource1_UseNetwork = New System.Windows.Forms.RadioButton()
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
        Me.rb_VideoSource2_UseNetwork = New System.Windows.Forms.RadioButton()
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
        'rb_VideoSource1_UseNetwork
        '
        Me.rb_VideoSource1_UseNetwork.Name = "rb_VideoSource1_UseNetwork"
        Me.rb_VideoSource1_UseNetwork.AutoSize = True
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
        'rb_VideoSource2_UseNetwork
        '
        Me.rb_VideoSource2_UseNetwork.Name = "rb_VideoSource2_UseNetwork"
        Me.rb_VideoSource2_UseNetwork.AutoSize = True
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
        'tmr_ScheduleActive
        '
        Me.tmr_ScheduleActive.Interval = 1000
        AddHandler Me.cb_VideoSource1_Quality_PresetEditor.SelectedIndexChanged, AddressOf Me.OnSourceComboChanged
        AddHandler Me.cb_VideoSource2_Quality_PresetEditor.SelectedIndexChanged, AddressOf Me.OnSourceComboChanged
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
        AddHandler Me.monScheduleGrid.CellMouseClick, AddressOf Me.OnGridCellClick2
        AddHandler Me.monScheduleGrid.Resize, AddressOf Me.UpdateColumnWidth
        AddHandler Me.monMainCalendar.DateSelected, AddressOf Me.OnDateRangeSelected
        AddHandler Me.monMainCalendar.DateChanged, AddressOf Me.OnDateChanged
        AddHandler Me.cboPlanHour.SelectedIndexChanged, AddressOf Me.OnCalendarScrolled
        AddHandler Me.cboPlanMinute.SelectedIndexChanged, AddressOf Me.OnCalendarScrolled
        AddHandler Me.tmr_ScheduleActive.Tick, AddressOf Me.OnScheduleTimerTick
        ' -- end entries --
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ' -- declarations of startq --
    Friend WithEvents cboSubEventDates As System.Windows.Forms.ComboBox
    Friend WithEvents grpProgressLight As System.Windows.Forms.GroupBox
    Friend WithEvents tsslStatus As System.Windows.Forms.ToolStripStatusLabel
End Class
