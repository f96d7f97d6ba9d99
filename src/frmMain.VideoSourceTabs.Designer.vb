Imports System.Windows.Forms

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents rb_VideoSource1_UseImageFile As System.Windows.Forms.RadioButton
    Friend WithEvents rb_VideoSource1_UseVideoFile As System.Windows.Forms.RadioButton
    Friend WithEvents tc_VideoSource1 As System.Windows.Forms.TabControl
    Friend WithEvents tp_VideoDevice1 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_VideoSource1_Device_Config As SynoNor.CustomButton
    Friend WithEvents tp_Screen1 As System.Windows.Forms.TabPage
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents rb_VideoSource1_Screen_CaptureApplication As System.Windows.Forms.RadioButton
    Friend WithEvents rb_VideoSource1_Screen_CaptureRegion As System.Windows.Forms.RadioButton
    Friend WithEvents rb_VideoSource1_Screen_CaptureMonitor As System.Windows.Forms.RadioButton
    Friend WithEvents ll_VideoSource1_Screen_RefreshApplicationList As System.Windows.Forms.LinkLabel
    Friend WithEvents ll_VideoSource1_Screen_SelectRegion As System.Windows.Forms.LinkLabel
    Friend WithEvents chk_VideoSource1_Screen_CaptureMousePointer As System.Windows.Forms.CheckBox
    Friend WithEvents tp_NetworkSource1 As System.Windows.Forms.TabPage
    Friend WithEvents tp_VideoFile1 As System.Windows.Forms.TabPage
    Friend WithEvents tp_ImageFile1 As System.Windows.Forms.TabPage
    Friend WithEvents tc_VideoSource2 As System.Windows.Forms.TabControl
    Friend WithEvents tp_VideoDevice2 As System.Windows.Forms.TabPage
    Friend WithEvents tp_Screen2 As System.Windows.Forms.TabPage
    Friend WithEvents tp_NetworkSource2 As System.Windows.Forms.TabPage
    Friend WithEvents mi_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mi_IncludeChromaKeyOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_VideoSource1_File_Browse As SynoNor.CustomButton
    Friend WithEvents chk_VideoSource1_File_StretchToFit As System.Windows.Forms.CheckBox
    Friend WithEvents chk_VideoSource1_File_CatureAudioIfAvailable As System.Windows.Forms.CheckBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents btn_VideoSource1_Image_Browse As SynoNor.CustomButton
    Friend WithEvents chk_VideoSource1_Image_StretchToFit As System.Windows.Forms.CheckBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents ll_VideoSource1_Crop As System.Windows.Forms.LinkLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ll_VideoSource1_Screen_HighlightSelectedRegion As System.Windows.Forms.LinkLabel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ll_VideoSource2_Screen_HighlightSelectedRegion As System.Windows.Forms.LinkLabel
    Friend WithEvents tp_Misc As System.Windows.Forms.TabPage
    Friend WithEvents lbl_Details_Title As System.Windows.Forms.Label
    Friend WithEvents txt_Details_Title As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Details_Description As System.Windows.Forms.Label
    Friend WithEvents txt_Details_Description As System.Windows.Forms.TextBox
    Friend WithEvents ll_Details_MoreDetails As System.Windows.Forms.LinkLabel
    Friend WithEvents mi_DualEncodeMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tlp_MoreDetails_Fields As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tp_Details As System.Windows.Forms.TabPage
    Friend WithEvents Label62 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents ll_Details_ShowCategorySelector As LinkLabel
End Class
