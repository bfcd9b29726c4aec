<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustAudio
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustAudio))
        Me.rbMono = New System.Windows.Forms.RadioButton()
        Me.rbStereo = New System.Windows.Forms.RadioButton()
        Me.rbMonoL = New System.Windows.Forms.RadioButton()
        Me.rbMonoR = New System.Windows.Forms.RadioButton()
        Me.pbMono = New System.Windows.Forms.PictureBox()
        Me.pbStereo = New System.Windows.Forms.PictureBox()
        Me.pbMonoL = New System.Windows.Forms.PictureBox()
        Me.pbMonoR = New System.Windows.Forms.PictureBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtMono = New System.Windows.Forms.TextBox()
        Me.txtStereo = New System.Windows.Forms.TextBox()
        Me.txtMonoL = New System.Windows.Forms.TextBox()
        Me.txtMonoR = New System.Windows.Forms.TextBox()
        Me.cmbAudioDevice = New System.Windows.Forms.ComboBox()
        Me.pnlBottom = New System.Windows.Forms.TableLayoutPanel()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.lblDevice = New System.Windows.Forms.Label()
        CType(Me.pbMono, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStereo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMonoL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMonoR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbMono
        '
        Me.rbMono.AutoSize = True
        Me.rbMono.Checked = True
        Me.rbMono.Location = New System.Drawing.Point(36, 94)
        Me.rbMono.Name = "rbMono"
        Me.rbMono.Size = New System.Drawing.Size(57, 20)
        Me.rbMono.TabIndex = 0
        Me.rbMono.TabStop = True
        Me.rbMono.Text = "Mono"
        Me.rbMono.UseVisualStyleBackColor = True
        '
        'rbStereo
        '
        Me.rbStereo.AutoSize = True
        Me.rbStereo.Location = New System.Drawing.Point(29, 163)
        Me.rbStereo.Name = "rbStereo"
        Me.rbStereo.Size = New System.Drawing.Size(64, 20)
        Me.rbStereo.TabIndex = 1
        Me.rbStereo.Text = "Stereo"
        Me.rbStereo.UseVisualStyleBackColor = True
        '
        'rbMonoL
        '
        Me.rbMonoL.AutoSize = True
        Me.rbMonoL.Location = New System.Drawing.Point(29, 232)
        Me.rbMonoL.Name = "rbMonoL"
        Me.rbMonoL.Size = New System.Drawing.Size(111, 20)
        Me.rbMonoL.TabIndex = 2
        Me.rbMonoL.Text = "Mono Split Left"
        Me.rbMonoL.UseVisualStyleBackColor = True
        '
        'rbMonoR
        '
        Me.rbMonoR.AutoSize = True
        Me.rbMonoR.Location = New System.Drawing.Point(29, 301)
        Me.rbMonoR.Name = "rbMonoR"
        Me.rbMonoR.Size = New System.Drawing.Size(119, 20)
        Me.rbMonoR.TabIndex = 3
        Me.rbMonoR.Text = "Mono Split Right"
        Me.rbMonoR.UseVisualStyleBackColor = True
        '
        'pbMono
        '
        Me.pbMono.BackColor = System.Drawing.Color.Black
        Me.pbMono.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbMono.Location = New System.Drawing.Point(436, 94)
        Me.pbMono.Name = "pbMono"
        Me.pbMono.Size = New System.Drawing.Size(48, 48)
        Me.pbMono.TabIndex = 65
        Me.pbMono.TabStop = False
        '
        'pbStereo
        '
        Me.pbStereo.BackColor = System.Drawing.Color.Black
        Me.pbStereo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbStereo.Location = New System.Drawing.Point(436, 163)
        Me.pbStereo.Name = "pbStereo"
        Me.pbStereo.Size = New System.Drawing.Size(48, 48)
        Me.pbStereo.TabIndex = 66
        Me.pbStereo.TabStop = False
        '
        'pbMonoL
        '
        Me.pbMonoL.BackColor = System.Drawing.Color.Black
        Me.pbMonoL.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbMonoL.Location = New System.Drawing.Point(436, 232)
        Me.pbMonoL.Name = "pbMonoL"
        Me.pbMonoL.Size = New System.Drawing.Size(48, 48)
        Me.pbMonoL.TabIndex = 67
        Me.pbMonoL.TabStop = False
        '
        'pbMonoR
        '
        Me.pbMonoR.BackColor = System.Drawing.Color.Black
        Me.pbMonoR.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbMonoR.Location = New System.Drawing.Point(436, 301)
        Me.pbMonoR.Name = "pbMonoR"
        Me.pbMonoR.Size = New System.Drawing.Size(48, 48)
        Me.pbMonoR.TabIndex = 68
        Me.pbMonoR.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(267, 3)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(74, 34)
        Me.cmdCancel.TabIndex = 70
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(187, 3)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(74, 34)
        Me.cmdOK.TabIndex = 69
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "mono.png")
        Me.ImageList1.Images.SetKeyName(1, "stereo.png")
        Me.ImageList1.Images.SetKeyName(2, "monoL.png")
        Me.ImageList1.Images.SetKeyName(3, "monoR.png")
        '
        'txtMono
        '
        Me.txtMono.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMono.Location = New System.Drawing.Point(173, 94)
        Me.txtMono.Multiline = True
        Me.txtMono.Name = "txtMono"
        Me.txtMono.ReadOnly = True
        Me.txtMono.Size = New System.Drawing.Size(241, 61)
        Me.txtMono.TabIndex = 71
        '
        'txtStereo
        '
        Me.txtStereo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtStereo.Location = New System.Drawing.Point(173, 163)
        Me.txtStereo.Multiline = True
        Me.txtStereo.Name = "txtStereo"
        Me.txtStereo.ReadOnly = True
        Me.txtStereo.Size = New System.Drawing.Size(241, 61)
        Me.txtStereo.TabIndex = 72
        '
        'txtMonoL
        '
        Me.txtMonoL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonoL.Location = New System.Drawing.Point(173, 232)
        Me.txtMonoL.Multiline = True
        Me.txtMonoL.Name = "txtMonoL"
        Me.txtMonoL.ReadOnly = True
        Me.txtMonoL.Size = New System.Drawing.Size(241, 61)
        Me.txtMonoL.TabIndex = 73
        '
        'txtMonoR
        '
        Me.txtMonoR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonoR.Location = New System.Drawing.Point(173, 301)
        Me.txtMonoR.Multiline = True
        Me.txtMonoR.Name = "txtMonoR"
        Me.txtMonoR.ReadOnly = True
        Me.txtMonoR.Size = New System.Drawing.Size(241, 61)
        Me.txtMonoR.TabIndex = 74
        '
        'cmbAudioDevice
        '
        Me.cmbAudioDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAudioDevice.FormattingEnabled = True
        Me.cmbAudioDevice.Location = New System.Drawing.Point(36, 46)
        Me.cmbAudioDevice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbAudioDevice.Name = "cmbAudioDevice"
        Me.cmbAudioDevice.Size = New System.Drawing.Size(448, 24)
        Me.cmbAudioDevice.TabIndex = 75
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.ColumnCount = 4
        Me.pnlBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 184.0!))
        Me.pnlBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.pnlBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.pnlBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.pnlBottom.Controls.Add(Me.cmdOK, 1, 0)
        Me.pnlBottom.Controls.Add(Me.cmdCancel, 2, 0)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 463)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.RowCount = 2
        Me.pnlBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.pnlBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.pnlBottom.Size = New System.Drawing.Size(531, 47)
        Me.pnlBottom.TabIndex = 76
        '
        'lblBottom
        '
        Me.lblBottom.BackColor = System.Drawing.Color.DarkGray
        Me.lblBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBottom.Location = New System.Drawing.Point(0, 461)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(531, 2)
        Me.lblBottom.TabIndex = 77
        '
        'lblDevice
        '
        Me.lblDevice.AutoSize = True
        Me.lblDevice.Location = New System.Drawing.Point(26, 17)
        Me.lblDevice.Name = "lblDevice"
        Me.lblDevice.Size = New System.Drawing.Size(92, 16)
        Me.lblDevice.TabIndex = 78
        Me.lblDevice.Text = "Output Device:"
        '
        'frmCustAudio
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(531, 510)
        Me.Controls.Add(Me.lblDevice)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.cmbAudioDevice)
        Me.Controls.Add(Me.txtMonoR)
        Me.Controls.Add(Me.txtMonoL)
        Me.Controls.Add(Me.txtStereo)
        Me.Controls.Add(Me.txtMono)
        Me.Controls.Add(Me.pbMonoR)
        Me.Controls.Add(Me.pbMonoL)
        Me.Controls.Add(Me.pbStereo)
        Me.Controls.Add(Me.pbMono)
        Me.Controls.Add(Me.rbMonoR)
        Me.Controls.Add(Me.rbMonoL)
        Me.Controls.Add(Me.rbStereo)
        Me.Controls.Add(Me.rbMono)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(537, 538)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(537, 538)
        Me.Name = "frmCustAudio"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Audio Output"
        Me.TopMost = True
        CType(Me.pbMono, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStereo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMonoL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMonoR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbMono As System.Windows.Forms.RadioButton
    Friend WithEvents rbStereo As System.Windows.Forms.RadioButton
    Friend WithEvents rbMonoL As System.Windows.Forms.RadioButton
    Friend WithEvents rbMonoR As System.Windows.Forms.RadioButton
    Friend WithEvents pbMono As PictureBox
    Friend WithEvents pbStereo As PictureBox
    Friend WithEvents pbMonoL As PictureBox
    Friend WithEvents pbMonoR As PictureBox
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents txtMono As TextBox
    Friend WithEvents txtStereo As TextBox
    Friend WithEvents txtMonoL As TextBox
    Friend WithEvents txtMonoR As TextBox
    Friend WithEvents cmbAudioDevice As ComboBox
    Friend WithEvents pnlBottom As TableLayoutPanel
    Friend WithEvents lblBottom As Label
    Friend WithEvents lblDevice As Label
End Class
