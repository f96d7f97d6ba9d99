Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ll_AudioSource_Quality_RemovePreset As System.Windows.Forms.LinkLabel
    Friend WithEvents pnl_TPAudioQuality_AddPreset As SynoNor.CustomPanel
    Friend WithEvents txt_AudioSource_Quality_PresetName As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents btn_AudioSource_Quality_EditPresets_Save As SynoNor.CustomButton
    Friend WithEvents btn_AudioSource_Quality_EditPresets_Close As SynoNor.CustomButton
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents ll_AudioSource_Quality_EditPresets As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AdvancedToolStrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mi_ClearSettingsAndExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ll_VideoSource1_Network_EditPresets_RemovePreset As System.Windows.Forms.LinkLabel
    Friend WithEvents pnl_TPVideoSource_Network_AddDevice1 As SynoNor.CustomPanel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txt_VideoSource1_Network_EditPresets_DeviceURL As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents chk_VideoSource1_Network_Device_StretchToFit As System.Windows.Forms.CheckBox
    Friend WithEvents chk_VideoSource1_Network_Device_CaptureAudioIfAvailable As System.Windows.Forms.CheckBox
    Friend WithEvents txt_VideoSource1_Network_EditPresets_DeviceName As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btn_VideoSource1_Network_EditPresets_Device_SaveDevice As SynoNor.CustomButton
    Friend WithEvents btn_VideoSource1_Network_EditPresets_Device_Close As SynoNor.CustomButton
    Friend WithEvents ll_VideoSource1_Network_EditPresets As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_VideoSource1_Network_EditPresets_DevicePassword As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txt_VideoSource1_Network_EditPresets_DeviceUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents ll_VideoSource2_Network_EditPresets_RemovePreset As System.Windows.Forms.LinkLabel
    Friend WithEvents pnl_TPVideoSource_Network_AddDevice2 As SynoNor.CustomPanel
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents txt_VideoSource2_Network_EditPresets_DevicePassword As System.Windows.Forms.TextBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents txt_VideoSource2_Network_EditPresets_DeviceUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents txt_VideoSource2_Network_EditPresets_DeviceURL As System.Windows.Forms.TextBox
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents txt_VideoSource2_Network_EditPresets_DeviceName As System.Windows.Forms.TextBox
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents btn_VideoSource2_Network_EditPresets_Device_SaveDevice As SynoNor.CustomButton
    Friend WithEvents btn_VideoSource2_Network_EditPresets_Device_Close As SynoNor.CustomButton
    Friend WithEvents ll_VideoSource2_Network_EditPresets As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_VideoSource2_Network_EditPresets_Device_WelneTro As SynoNor.CustomButton
    Friend WithEvents ll_VideoSource1_Device_RefreshDevices As System.Windows.Forms.LinkLabel
    Friend WithEvents ll_VideoSource2_Device_RefreshDevices As System.Windows.Forms.LinkLabel
    Friend WithEvents ll_AudioSource_Device_RefreshDevices As System.Windows.Forms.LinkLabel
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents btn_Initialise_ServerSettings As SynoNor.CustomButton

End Class
