' Declares the fields of the main form's partial class: a component container, a few plain working
' fields, and a long run of Friend WithEvents control fields. The plain fields are not WithEvents,
' so any events they raise must be wired with AddHandler, and the reference-typed ones start as
' Nothing. The WithEvents fields let methods elsewhere in this partial class attach handlers
' through Handles clauses. Because Visual Basic backs each WithEvents field with a property,
' assigning a new control to one moves those handlers over to the new instance.
<Serializable>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' The field is typed as the IContainer interface, so any container implementation can be
    ''' stored in it. It stays Nothing until some code assigns it, and code that uses it must allow
    ''' for that.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region "Declarations(Form)"
    'Timers
    ''' <summary>
    ''' This field is also not WithEvents and is Nothing until assigned, so code that reads it must
    ''' check for Nothing first.
    ''' </summary>
    Dim globActiveRecording As clsActiveRecording
#End Region

#Region "Declarations(Random)"

    ''' <summary>
    ''' One statement declares all three VideoPreviewWindow fields, and each is Private and Nothing
    ''' until assigned. They are not WithEvents, so any preview-window events need AddHandler and a
    ''' matching RemoveHandler when a field is replaced.
    ''' </summary>
    Private vp1, vp2, vpPaused As VideoPreviewWindow
    ''' <summary>
    ''' A class-level Dim is Private in Visual Basic. The list object does not exist until code
    ''' creates it, so Add or For Each on this field before that point throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim globLstControl As List(Of Control)
    ''' <summary>
    ''' Like the control list above, this List(Of ModalForm) is Nothing until created, and it holds
    ''' only ModalForm instances.
    ''' </summary>
    Dim globLstForm As List(Of ModalForm)
    Dim globFrmSelectRegion As frmSelectRegion
    ''' <summary>
    ''' DateTime is a value type, so this field and the two below start at DateTime.MinValue rather
    ''' than Nothing. An elapsed-time check such as Now minus this field, made before the first
    ''' assignment, gives a span of roughly two thousand years, so any threshold test passes
    ''' straight away.
    ''' </summary>
    Dim globDtTmrEncodingEnabled As DateTime
    Dim globDTOfLastSerialCommand As DateTime
    Dim globDtLastGlobalHotKeyPressedAt As DateTime

#End Region

    ''' <summary>
    ''' Friend makes every control field visible to the whole assembly, not only to this form.
    ''' WithEvents is what allows the Handles clauses used on these controls.
    ''' </summary>
    Friend WithEvents btn_VideoSource2_Network_EditPresets_Device_RobTest As CustomButton
    Friend WithEvents Label124 As Label
    Friend WithEvents Label125 As Label
    Friend WithEvents Label126 As Label
    Friend WithEvents Label127 As Label
    Friend WithEvents Label128 As Label
    Friend WithEvents Label129 As Label
    Friend WithEvents btn_VideoSource2_Quality_AddPreset_Close As CustomButton
    Friend WithEvents btn_VideoSource2_Quality_AddPreset_Save As CustomButton
    Friend WithEvents cb_AudioSource_AudioSource As CustomComboBox
    Friend WithEvents cb_AudioSource_Preset_SampleRate As CustomComboBox
    Friend WithEvents cb_VideoSource2_AspectRatio As CustomComboBox
    Friend WithEvents cb_VideoSource2_Device_List As CustomComboBox
    Friend WithEvents cb_VideoSource2_Network_AddressList As CustomComboBox
    Friend WithEvents cb_VideoSource2_Screen_MonitorList As CustomComboBox
    Friend WithEvents cb_VideoSource2_Screen_ApplicationList As CustomComboBox
    Friend WithEvents cb_VideoSource1_AspectRatio As CustomComboBox
    Friend WithEvents cb_VideoSource1_Device_List As CustomComboBox
    Friend WithEvents cb_VideoSource1_Screen_MonitorList As CustomComboBox
    Friend WithEvents cb_VideoSource1_Screen_ApplicationList As CustomComboBox
    Friend WithEvents cb_VideoSource1_File_FnPList As CustomComboBox
    Friend WithEvents cb_VideoSource1_Image_FnPList As CustomComboBox
    Friend WithEvents cb_Settings_PrivateOrPublic As CustomComboBox
    Friend WithEvents cb_Settings_PPol As CustomComboBox
    Friend WithEvents cboVideoQuality2 As CustomComboBox
    Friend WithEvents cboAudioQuality As CustomComboBox
    Friend WithEvents cboVideoQuality1 As CustomComboBox
    Friend WithEvents cb_VideoSource1_Preset_Framerate As CustomComboBox
    Friend WithEvents cb_VideoSource1_Preset_Bitrate As CustomComboBox
    Friend WithEvents cb_VideoSource1_Preset_OutputWidth As CustomComboBox
    Friend WithEvents cb_AudioSource_Preset_Bitrate As CustomComboBox
    Friend WithEvents cb_VideoSource1_Network_AddressList As CustomComboBox
    Friend WithEvents cboProtocol As CustomComboBox
    Friend WithEvents cb_VideoSource1_Quality_PresetEditor As CustomComboBox
    Friend WithEvents cb_AudioSource_Quality_PresetEditor As CustomComboBox
    Friend WithEvents cb_VideoSource1_Network_EditPresets_AddressList As CustomComboBox
    Friend WithEvents cb_VideoSource2_Network_EditPresets_AddressList As CustomComboBox
    Friend WithEvents cb_VideoSource2_Quality_PresetEditor As CustomComboBox
    Friend WithEvents cb_VideoSource2_Preset_Framerate As CustomComboBox
    Friend WithEvents cb_VideoSource2_Preset_Bitrate As CustomComboBox
    Friend WithEvents cb_VideoSource2_Preset_OutputWidth As CustomComboBox
    Friend WithEvents lbl_VideoSource1_Network_Device_NoDevicesPresent As Label
    Friend WithEvents lbl_VideoSource2_Network_Device_NoDevicesPresent As Label
    Friend WithEvents tp_About As TabPage
    Friend WithEvents pnl_TPAbout As Panel
    Friend WithEvents btn_About_OK As CustomButton
    Friend WithEvents Label94 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents lblVersion As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents mi_Logout As ToolStripMenuItem
    Friend WithEvents mi_LoggedInAs As ToolStripMenuItem
    ''' <summary>
    ''' Being WithEvents, this timer's Tick handler can be bound with Handles. Replacing the timer
    ''' object rebinds that handler to the new instance.
    ''' </summary>
    Friend WithEvents tmr_Paused As Timer
    Friend WithEvents pb_Paused As PictureBox
    Friend WithEvents mnuSkipComponentCheck As ToolStripMenuItem
    Friend WithEvents tp_TPDirectXInstall As TabPage
    Friend WithEvents pnl_TPDirectXInstall As Panel
    Friend WithEvents pbar_DirectX As ProgressBar
    Friend WithEvents lbl_DirectX_Status As Label
    Friend WithEvents Label130 As Label
    Friend WithEvents btn_DirectX_OK As CustomButton
    Friend WithEvents lbl_DirectX_Error As Label
    Friend WithEvents btn_DirectX_Retry As CustomButton
    Friend WithEvents btn_DirectX_Cancel As CustomButton
    Friend WithEvents mi_InstallDirectX As ToolStripMenuItem
    Friend WithEvents ll_AudioSource_Device_ViewDuckingHelp As LinkLabel
    Friend WithEvents Label93 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents pb_AudioSource_Info As PictureBox
    Friend WithEvents ll_Details_BroadcastURL As LinkLabel
    Friend WithEvents pnl_TPLicence As Panel
    Friend WithEvents Label112 As Label
    Friend WithEvents btn_Licence_Close As CustomButton
    ''' <summary>
    ''' A RichTextBox can show formatted text as well as plain text.
    ''' </summary>
    Friend WithEvents rtb_Licence As RichTextBox
    Friend WithEvents Label89 As Label
    Friend WithEvents txt_VideoSource1_Network_SelectedDBIDorURL As TextBox
    Friend WithEvents txt_VideoSource2_Network_SelectedDBIDorURL As TextBox
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents mi_VideoAdapter As ToolStripMenuItem
    Friend WithEvents txt_PreferredVideoAdapter As TextBox
    Friend WithEvents lbl_VideoSource1_Network_EditPresets_NetworkDeviceMessage As Label
    Friend WithEvents lbl_VideoSource2_Network_EditPresets_NetworkDeviceMessage As Label
    Friend WithEvents chk_VideoSource1_Deinterlace As CheckBox
    Friend WithEvents chk_VideoSource2_Deinterlace As CheckBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mi_AutoPublish As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents mnuSendErrorReports As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents mi_RetainCategorySelections As ToolStripMenuItem
    Friend WithEvents mi_Scheduler As ToolStripMenuItem
    Friend WithEvents tp_Scheduler As TabPage
    Friend WithEvents pnl_TPScheduler As Panel
    Friend WithEvents btn_Scheduler_Close As CustomButton
    Friend WithEvents btnScheduleToggle As CustomButton
    Friend WithEvents btn_Scheduler_AddNewItem As CustomButton
    Friend WithEvents tp_Scheduler2 As TabPage
    Friend WithEvents pnl_TPAddScheduledItem As Panel
    Friend WithEvents btn_AddScheduledItem_Cancel As CustomButton
    Friend WithEvents Label138 As Label
    ''' <summary>
    ''' Declaring the grid's columns as fields below lets code name a column directly instead of
    ''' finding it by index or by string.
    ''' </summary>
    Friend WithEvents monScheduleGrid As DataGridView
    Friend WithEvents Label133 As Label
    Friend WithEvents Label132 As Label
    Friend WithEvents btn_AddScheduledItem_Add As CustomButton
    Friend WithEvents lbl_AddScheduledItem_SelectStartTime As Label
    Friend WithEvents lblViewSelectedDateHour As Label
    Friend WithEvents cboPlanMinute As CustomComboBox
    Friend WithEvents cboPlanHour As CustomComboBox
    Friend WithEvents monMainCalendar As MonthCalendar
    Friend WithEvents Panel10 As Panel
    Friend WithEvents txtEditedRowIndex As TextBox
    ''' <summary>
    ''' The remaining grid columns are declared further down. Column field order here does not set
    ''' display order, which comes from the grid's own column collection.
    ''' </summary>
    Friend WithEvents col_ScheduledItemBaseFilename As DataGridViewTextBoxColumn
    Friend WithEvents pnl_Scheduler_ScheduleActive As Panel
    Friend WithEvents pnl_Scheduler_AddNewItem As Panel
    Friend WithEvents Label95 As Label
    Friend WithEvents Label134 As Label
    Friend WithEvents tmr_ScheduleActive As Timer
    Friend WithEvents ll_Scheduler_ClearList As LinkLabel
    Friend WithEvents colScheduleId As DataGridViewTextBoxColumn
    Friend WithEvents colScheduleState As DataGridViewTextBoxColumn
    Friend WithEvents colScheduleName As DataGridViewTextBoxColumn
    Friend WithEvents colScheduleHour As DataGridViewTextBoxColumn
    Friend WithEvents colScheduleDiffHour As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Both link columns raise no click events of their own. A click on a link cell reaches code
    ''' through the DataGridView's CellContentClick event, whose arguments carry the column and row
    ''' indexes.
    ''' </summary>
    Friend WithEvents colBtnEdit As DataGridViewLinkColumn
    Friend WithEvents colBtnDelete As DataGridViewLinkColumn
    ''' <summary>
    ''' This PTZ checkbox for source 1 is paired with a source-2 checkbox further down. The same
    ''' seven PictureBox names (Up, Down, Left, Right, Home, ZoomIn and ZoomOut) are declared for
    ''' PTZ1 and for PTZ2.
    ''' </summary>
    Friend WithEvents chk_VideoSource1_Network_Device_PTZ As CheckBox
    Friend WithEvents pnl_PTZ1 As Panel
    Friend WithEvents pb_PTZ1_ZoomOut As PictureBox
    Friend WithEvents pb_PTZ1_ZoomIn As PictureBox
    Friend WithEvents pb_PTZ1_Right As PictureBox
    Friend WithEvents pb_PTZ1_Left As PictureBox
    Friend WithEvents pb_PTZ1_Home As PictureBox
    Friend WithEvents pb_PTZ1_Down As PictureBox
    Friend WithEvents pb_PTZ1_Up As PictureBox
    ''' <summary>
    ''' The PTZ2 set mirrors PTZ1 name for name, although ZoomIn and ZoomOut are declared in the
    ''' opposite order. A change made to one source's PTZ controls needs the matching change on the
    ''' other.
    ''' </summary>
    Friend WithEvents pnl_PTZ2 As Panel
    Friend WithEvents pb_PTZ2_ZoomIn As PictureBox
    Friend WithEvents pb_PTZ2_ZoomOut As PictureBox
    Friend WithEvents pb_PTZ2_Right As PictureBox
    Friend WithEvents pb_PTZ2_Left As PictureBox
    Friend WithEvents pb_PTZ2_Home As PictureBox
    Friend WithEvents pb_PTZ2_Down As PictureBox
    Friend WithEvents pb_PTZ2_Up As PictureBox
    Friend WithEvents chk_VideoSource2_Network_Device_PTZ As CheckBox
    ''' <summary>
    ''' The working-folder tab page, its panel, the OK and Cancel buttons, the link label, the path
    ''' text box and the Browse button are declared together. A LinkLabel reports clicks through its
    ''' LinkClicked event.
    ''' </summary>
    Friend WithEvents tp_WorkingFolder As TabPage
    Friend WithEvents pnl_TPWorkingFolder As Panel
    Friend WithEvents btn_WorkingFolder_Cancel As CustomButton
    Friend WithEvents btn_WorkingFolder_OK As CustomButton
    Friend WithEvents ll_WorkingFolder_UseDefault As LinkLabel
    ''' <summary>
    ''' A TextBox holds any string, so the text here is not guaranteed to be a valid or existing
    ''' path until code checks it.
    ''' </summary>
    Friend WithEvents txt_WorkingFolder_Path As TextBox
    Friend WithEvents btn_WorkingFolder_Browse As CustomButton
End Class
