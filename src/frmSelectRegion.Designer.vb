<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSelectRegion
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectRegion))
        Me.lbl_Instructions = New System.Windows.Forms.Label()
        Me.btn_OK = New SynoNor.CustomButton()
        Me.btn_Cancel = New SynoNor.CustomButton()
        Me.pb_Resize = New System.Windows.Forms.PictureBox()
        CType(Me.pb_Resize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Instructions
        '
        Me.lbl_Instructions.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_Instructions.AutoSize = True
        Me.lbl_Instructions.Font = New System.Drawing.Font("Calibri Light", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Instructions.ForeColor = System.Drawing.Color.White
        Me.lbl_Instructions.Location = New System.Drawing.Point(9, 11)
        Me.lbl_Instructions.Name = "lbl_Instructions"
        Me.lbl_Instructions.Size = New System.Drawing.Size(184, 19)
        Me.lbl_Instructions.TabIndex = 2
        Me.lbl_Instructions.Text = "Click and drag to zoom"
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_OK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_OK.ForeColor = System.Drawing.Color.White
        Me.btn_OK.Location = New System.Drawing.Point(9, 62)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(94, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Cancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Cancel.ForeColor = System.Drawing.Color.White
        Me.btn_Cancel.Location = New System.Drawing.Point(109, 62)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(94, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'pb_Resize
        '
        Me.pb_Resize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pb_Resize.Image = Global.SynoNor.My.Resources.Resources.resize
        Me.pb_Resize.Location = New System.Drawing.Point(184, 56)
        Me.pb_Resize.Name = "pb_Resize"
        Me.pb_Resize.Size = New System.Drawing.Size(12, 13)
        Me.pb_Resize.TabIndex = 3
        Me.pb_Resize.TabStop = False
        '
        'frmSelectRegion
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(200, 75)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Instructions)
        Me.Controls.Add(Me.pb_Resize)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Font = New System.Drawing.Font("Calibri Light", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "Form66"
        Me.Opacity = 0.8R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Magenta
        CType(Me.pb_Resize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btn_OK As CustomButton
    Friend WithEvents btn_Cancel As CustomButton
    Friend WithEvents lbl_Instructions As Label
    Friend WithEvents pb_Resize As PictureBox
End Class
