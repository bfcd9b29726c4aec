<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTrack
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditTrack))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtFullPath = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.chkLoop = New System.Windows.Forms.CheckBox()
        Me.txtLength = New System.Windows.Forms.TextBox()
        Me.PanelPlayer = New System.Windows.Forms.Panel()
        Me.lblSpeedMinus = New System.Windows.Forms.Label()
        Me.lblSpeedPlus = New System.Windows.Forms.Label()
        Me.lblSpeedZero = New System.Windows.Forms.Label()
        Me.lblPitchMinus = New System.Windows.Forms.Label()
        Me.lblPitchPlus = New System.Windows.Forms.Label()
        Me.lblPitchZero = New System.Windows.Forms.Label()
        Me.lblVolMinus = New System.Windows.Forms.Label()
        Me.lblVolPlus = New System.Windows.Forms.Label()
        Me.lblVolZero = New System.Windows.Forms.Label()
        Me.lblPitchStatus = New System.Windows.Forms.Label()
        Me.slPitchSlider = New SharpLibrary.WinControls.VSkinnedSlider()
        Me.lblSpeedStatus = New System.Windows.Forms.Label()
        Me.slSpeedSlider = New SharpLibrary.WinControls.VSkinnedSlider()
        Me.lblVolumeStatus = New System.Windows.Forms.Label()
        Me.slVolSlider = New SharpLibrary.WinControls.VSkinnedSlider()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.tbTop = New System.Windows.Forms.ToolStrip()
        Me.btnPlay = New System.Windows.Forms.ToolStripButton()
        Me.btnStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.lblSpacer = New System.Windows.Forms.ToolStripLabel()
        Me.btnClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.slImgExGray = New SharpLibrary.WinControls.ImageListEx()
        Me.slImgExBlk = New SharpLibrary.WinControls.ImageListEx()
        Me.slImgExBlk2 = New SharpLibrary.WinControls.ImageListEx()
        Me.slImgExRed = New SharpLibrary.WinControls.ImageListEx()
        Me.slImgExWht = New SharpLibrary.WinControls.ImageListEx()
        Me.cmdBrowseFile = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtGraphic = New System.Windows.Forms.TextBox()
        Me.pbGraphic = New System.Windows.Forms.PictureBox()
        Me.cmdGraphicClear = New System.Windows.Forms.Button()
        Me.cmdPick = New System.Windows.Forms.Button()
        Me.OpenGraphicDialog = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.PanelPlayer.SuspendLayout()
        Me.tbTop.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbGraphic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(187, 348)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 34)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(268, 348)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 34)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtFullPath
        '
        Me.txtFullPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFullPath.Location = New System.Drawing.Point(23, 45)
        Me.txtFullPath.Name = "txtFullPath"
        Me.txtFullPath.ReadOnly = True
        Me.txtFullPath.Size = New System.Drawing.Size(426, 22)
        Me.txtFullPath.TabIndex = 2
        '
        'txtName
        '
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtName.Location = New System.Drawing.Point(103, 77)
        Me.txtName.MaxLength = 30
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(266, 22)
        Me.txtName.TabIndex = 0
        '
        'txtComment
        '
        Me.txtComment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtComment.Location = New System.Drawing.Point(103, 109)
        Me.txtComment.MaxLength = 30
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(266, 22)
        Me.txtComment.TabIndex = 1
        '
        'chkLoop
        '
        Me.chkLoop.AutoSize = True
        Me.chkLoop.Location = New System.Drawing.Point(103, 141)
        Me.chkLoop.Name = "chkLoop"
        Me.chkLoop.Size = New System.Drawing.Size(53, 18)
        Me.chkLoop.TabIndex = 2
        Me.chkLoop.Text = "Loop"
        Me.chkLoop.UseVisualStyleBackColor = True
        '
        'txtLength
        '
        Me.txtLength.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLength.Location = New System.Drawing.Point(388, 77)
        Me.txtLength.Name = "txtLength"
        Me.txtLength.ReadOnly = True
        Me.txtLength.Size = New System.Drawing.Size(61, 22)
        Me.txtLength.TabIndex = 6
        Me.txtLength.Text = "0:00"
        Me.txtLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelPlayer
        '
        Me.PanelPlayer.BackgroundImage = CType(resources.GetObject("PanelPlayer.BackgroundImage"), System.Drawing.Image)
        Me.PanelPlayer.Controls.Add(Me.lblSpeedMinus)
        Me.PanelPlayer.Controls.Add(Me.lblSpeedPlus)
        Me.PanelPlayer.Controls.Add(Me.lblSpeedZero)
        Me.PanelPlayer.Controls.Add(Me.lblPitchMinus)
        Me.PanelPlayer.Controls.Add(Me.lblPitchPlus)
        Me.PanelPlayer.Controls.Add(Me.lblPitchZero)
        Me.PanelPlayer.Controls.Add(Me.lblVolMinus)
        Me.PanelPlayer.Controls.Add(Me.lblVolPlus)
        Me.PanelPlayer.Controls.Add(Me.lblVolZero)
        Me.PanelPlayer.Controls.Add(Me.lblPitchStatus)
        Me.PanelPlayer.Controls.Add(Me.slPitchSlider)
        Me.PanelPlayer.Controls.Add(Me.lblSpeedStatus)
        Me.PanelPlayer.Controls.Add(Me.slSpeedSlider)
        Me.PanelPlayer.Controls.Add(Me.lblVolumeStatus)
        Me.PanelPlayer.Controls.Add(Me.slVolSlider)
        Me.PanelPlayer.Location = New System.Drawing.Point(23, 179)
        Me.PanelPlayer.Name = "PanelPlayer"
        Me.PanelPlayer.Size = New System.Drawing.Size(200, 120)
        Me.PanelPlayer.TabIndex = 7
        '
        'lblSpeedMinus
        '
        Me.lblSpeedMinus.BackColor = System.Drawing.Color.Transparent
        Me.lblSpeedMinus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeedMinus.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblSpeedMinus.Location = New System.Drawing.Point(102, 75)
        Me.lblSpeedMinus.Name = "lblSpeedMinus"
        Me.lblSpeedMinus.Size = New System.Drawing.Size(20, 13)
        Me.lblSpeedMinus.TabIndex = 20
        Me.lblSpeedMinus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSpeedPlus
        '
        Me.lblSpeedPlus.BackColor = System.Drawing.Color.Transparent
        Me.lblSpeedPlus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeedPlus.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblSpeedPlus.Location = New System.Drawing.Point(102, 35)
        Me.lblSpeedPlus.Name = "lblSpeedPlus"
        Me.lblSpeedPlus.Size = New System.Drawing.Size(20, 13)
        Me.lblSpeedPlus.TabIndex = 19
        Me.lblSpeedPlus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSpeedZero
        '
        Me.lblSpeedZero.BackColor = System.Drawing.Color.Transparent
        Me.lblSpeedZero.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeedZero.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblSpeedZero.Location = New System.Drawing.Point(103, 55)
        Me.lblSpeedZero.Name = "lblSpeedZero"
        Me.lblSpeedZero.Size = New System.Drawing.Size(20, 13)
        Me.lblSpeedZero.TabIndex = 18
        Me.lblSpeedZero.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPitchMinus
        '
        Me.lblPitchMinus.BackColor = System.Drawing.Color.Transparent
        Me.lblPitchMinus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPitchMinus.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPitchMinus.Location = New System.Drawing.Point(170, 75)
        Me.lblPitchMinus.Name = "lblPitchMinus"
        Me.lblPitchMinus.Size = New System.Drawing.Size(20, 13)
        Me.lblPitchMinus.TabIndex = 17
        Me.lblPitchMinus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPitchPlus
        '
        Me.lblPitchPlus.BackColor = System.Drawing.Color.Transparent
        Me.lblPitchPlus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPitchPlus.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPitchPlus.Location = New System.Drawing.Point(170, 35)
        Me.lblPitchPlus.Name = "lblPitchPlus"
        Me.lblPitchPlus.Size = New System.Drawing.Size(20, 13)
        Me.lblPitchPlus.TabIndex = 16
        Me.lblPitchPlus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPitchZero
        '
        Me.lblPitchZero.BackColor = System.Drawing.Color.Transparent
        Me.lblPitchZero.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPitchZero.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblPitchZero.Location = New System.Drawing.Point(171, 55)
        Me.lblPitchZero.Name = "lblPitchZero"
        Me.lblPitchZero.Size = New System.Drawing.Size(20, 13)
        Me.lblPitchZero.TabIndex = 15
        Me.lblPitchZero.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVolMinus
        '
        Me.lblVolMinus.BackColor = System.Drawing.Color.Transparent
        Me.lblVolMinus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVolMinus.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblVolMinus.Location = New System.Drawing.Point(36, 75)
        Me.lblVolMinus.Name = "lblVolMinus"
        Me.lblVolMinus.Size = New System.Drawing.Size(20, 13)
        Me.lblVolMinus.TabIndex = 14
        Me.lblVolMinus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVolPlus
        '
        Me.lblVolPlus.BackColor = System.Drawing.Color.Transparent
        Me.lblVolPlus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVolPlus.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblVolPlus.Location = New System.Drawing.Point(36, 35)
        Me.lblVolPlus.Name = "lblVolPlus"
        Me.lblVolPlus.Size = New System.Drawing.Size(20, 13)
        Me.lblVolPlus.TabIndex = 13
        Me.lblVolPlus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVolZero
        '
        Me.lblVolZero.BackColor = System.Drawing.Color.Transparent
        Me.lblVolZero.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVolZero.ForeColor = System.Drawing.Color.AliceBlue
        Me.lblVolZero.Location = New System.Drawing.Point(37, 55)
        Me.lblVolZero.Name = "lblVolZero"
        Me.lblVolZero.Size = New System.Drawing.Size(20, 13)
        Me.lblVolZero.TabIndex = 12
        Me.lblVolZero.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPitchStatus
        '
        Me.lblPitchStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblPitchStatus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPitchStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblPitchStatus.Location = New System.Drawing.Point(166, 14)
        Me.lblPitchStatus.Name = "lblPitchStatus"
        Me.lblPitchStatus.Size = New System.Drawing.Size(30, 13)
        Me.lblPitchStatus.TabIndex = 11
        Me.lblPitchStatus.Text = "100"
        Me.lblPitchStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'slPitchSlider
        '
        Me.slPitchSlider.Location = New System.Drawing.Point(139, 12)
        Me.slPitchSlider.Maximum = 200
        Me.slPitchSlider.Name = "slPitchSlider"
        Me.slPitchSlider.Size = New System.Drawing.Size(26, 100)
        Me.slPitchSlider.SliderBackground = CType(resources.GetObject("slPitchSlider.SliderBackground"), System.Drawing.Bitmap)
        Me.slPitchSlider.TabIndex = 10
        Me.slPitchSlider.Value = 100
        '
        'lblSpeedStatus
        '
        Me.lblSpeedStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblSpeedStatus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeedStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSpeedStatus.Location = New System.Drawing.Point(102, 14)
        Me.lblSpeedStatus.Name = "lblSpeedStatus"
        Me.lblSpeedStatus.Size = New System.Drawing.Size(22, 13)
        Me.lblSpeedStatus.TabIndex = 9
        Me.lblSpeedStatus.Text = "100"
        Me.lblSpeedStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'slSpeedSlider
        '
        Me.slSpeedSlider.Location = New System.Drawing.Point(73, 12)
        Me.slSpeedSlider.Maximum = 20
        Me.slSpeedSlider.Name = "slSpeedSlider"
        Me.slSpeedSlider.Size = New System.Drawing.Size(26, 100)
        Me.slSpeedSlider.SliderBackground = CType(resources.GetObject("slSpeedSlider.SliderBackground"), System.Drawing.Bitmap)
        Me.slSpeedSlider.TabIndex = 8
        Me.slSpeedSlider.Value = 10
        '
        'lblVolumeStatus
        '
        Me.lblVolumeStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblVolumeStatus.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVolumeStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblVolumeStatus.Location = New System.Drawing.Point(37, 14)
        Me.lblVolumeStatus.Name = "lblVolumeStatus"
        Me.lblVolumeStatus.Size = New System.Drawing.Size(22, 13)
        Me.lblVolumeStatus.TabIndex = 7
        Me.lblVolumeStatus.Text = "100"
        Me.lblVolumeStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'slVolSlider
        '
        Me.slVolSlider.Location = New System.Drawing.Point(7, 12)
        Me.slVolSlider.Maximum = 200
        Me.slVolSlider.Name = "slVolSlider"
        Me.slVolSlider.Size = New System.Drawing.Size(26, 100)
        Me.slVolSlider.SliderBackground = CType(resources.GetObject("slVolSlider.SliderBackground"), System.Drawing.Bitmap)
        Me.slVolSlider.TabIndex = 1
        Me.slVolSlider.Value = 100
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(20, 77)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(77, 26)
        Me.lblName.TabIndex = 8
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblComment
        '
        Me.lblComment.Location = New System.Drawing.Point(20, 109)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(77, 26)
        Me.lblComment.TabIndex = 9
        Me.lblComment.Text = "Comment"
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbTop
        '
        Me.tbTop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPlay, Me.btnStop, Me.ToolStripSeparator1, Me.btnSave, Me.lblSpacer, Me.btnClear, Me.ToolStripLabel1})
        Me.tbTop.Location = New System.Drawing.Point(0, 0)
        Me.tbTop.Name = "tbTop"
        Me.tbTop.Size = New System.Drawing.Size(531, 25)
        Me.tbTop.TabIndex = 60
        Me.tbTop.Text = "ToolStrip1"
        '
        'btnPlay
        '
        Me.btnPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPlay.Image = CType(resources.GetObject("btnPlay.Image"), System.Drawing.Image)
        Me.btnPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(23, 22)
        Me.btnPlay.Text = "Play"
        '
        'btnStop
        '
        Me.btnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnStop.Image = CType(resources.GetObject("btnStop.Image"), System.Drawing.Image)
        Me.btnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(23, 22)
        Me.btnStop.Text = "Stop"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnSave
        '
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(51, 22)
        Me.btnSave.Text = "Save"
        '
        'lblSpacer
        '
        Me.lblSpacer.Name = "lblSpacer"
        Me.lblSpacer.Size = New System.Drawing.Size(31, 22)
        Me.lblSpacer.Text = "        "
        '
        'btnClear
        '
        Me.btnClear.Image = CType(resources.GetObject("btnClear.Image"), System.Drawing.Image)
        Me.btnClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(54, 22)
        Me.btnClear.Text = "Clear"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(31, 22)
        Me.ToolStripLabel1.Text = "        "
        '
        'slImgExGray
        '
        Me.slImgExGray.Images.AddRange(New System.Drawing.Image() {CType(resources.GetObject("slImgExGray.Images"), System.Drawing.Image), CType(resources.GetObject("slImgExGray.Images1"), System.Drawing.Image), CType(resources.GetObject("slImgExGray.Images2"), System.Drawing.Image), CType(resources.GetObject("slImgExGray.Images3"), System.Drawing.Image)})
        Me.slImgExGray.ImageSize = New System.Drawing.Size(24, 12)
        '
        'slImgExBlk
        '
        Me.slImgExBlk.Images.AddRange(New System.Drawing.Image() {CType(resources.GetObject("slImgExBlk.Images"), System.Drawing.Image), CType(resources.GetObject("slImgExBlk.Images1"), System.Drawing.Image), CType(resources.GetObject("slImgExBlk.Images2"), System.Drawing.Image), CType(resources.GetObject("slImgExBlk.Images3"), System.Drawing.Image)})
        Me.slImgExBlk.ImageSize = New System.Drawing.Size(24, 12)
        '
        'slImgExBlk2
        '
        Me.slImgExBlk2.Images.AddRange(New System.Drawing.Image() {CType(resources.GetObject("slImgExBlk2.Images"), System.Drawing.Image), CType(resources.GetObject("slImgExBlk2.Images1"), System.Drawing.Image), CType(resources.GetObject("slImgExBlk2.Images2"), System.Drawing.Image), CType(resources.GetObject("slImgExBlk2.Images3"), System.Drawing.Image)})
        Me.slImgExBlk2.ImageSize = New System.Drawing.Size(24, 12)
        '
        'slImgExRed
        '
        Me.slImgExRed.Images.AddRange(New System.Drawing.Image() {CType(resources.GetObject("slImgExRed.Images"), System.Drawing.Image), CType(resources.GetObject("slImgExRed.Images1"), System.Drawing.Image), CType(resources.GetObject("slImgExRed.Images2"), System.Drawing.Image), CType(resources.GetObject("slImgExRed.Images3"), System.Drawing.Image)})
        Me.slImgExRed.ImageSize = New System.Drawing.Size(16, 32)
        '
        'slImgExWht
        '
        Me.slImgExWht.Images.AddRange(New System.Drawing.Image() {CType(resources.GetObject("slImgExWht.Images"), System.Drawing.Image), CType(resources.GetObject("slImgExWht.Images1"), System.Drawing.Image), CType(resources.GetObject("slImgExWht.Images2"), System.Drawing.Image), CType(resources.GetObject("slImgExWht.Images3"), System.Drawing.Image)})
        Me.slImgExWht.ImageSize = New System.Drawing.Size(16, 32)
        '
        'cmdBrowseFile
        '
        Me.cmdBrowseFile.Location = New System.Drawing.Point(466, 45)
        Me.cmdBrowseFile.Name = "cmdBrowseFile"
        Me.cmdBrowseFile.Size = New System.Drawing.Size(34, 26)
        Me.cmdBrowseFile.TabIndex = 61
        Me.cmdBrowseFile.Text = "..."
        Me.cmdBrowseFile.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtGraphic)
        Me.GroupBox1.Controls.Add(Me.pbGraphic)
        Me.GroupBox1.Controls.Add(Me.cmdGraphicClear)
        Me.GroupBox1.Controls.Add(Me.cmdPick)
        Me.GroupBox1.Location = New System.Drawing.Point(268, 179)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(251, 120)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Graphic"
        '
        'txtGraphic
        '
        Me.txtGraphic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGraphic.Location = New System.Drawing.Point(25, 86)
        Me.txtGraphic.MaxLength = 30
        Me.txtGraphic.Name = "txtGraphic"
        Me.txtGraphic.Size = New System.Drawing.Size(207, 22)
        Me.txtGraphic.TabIndex = 65
        '
        'pbGraphic
        '
        Me.pbGraphic.BackColor = System.Drawing.Color.Black
        Me.pbGraphic.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbGraphic.Location = New System.Drawing.Point(27, 25)
        Me.pbGraphic.Name = "pbGraphic"
        Me.pbGraphic.Size = New System.Drawing.Size(48, 48)
        Me.pbGraphic.TabIndex = 64
        Me.pbGraphic.TabStop = False
        '
        'cmdGraphicClear
        '
        Me.cmdGraphicClear.Location = New System.Drawing.Point(145, 35)
        Me.cmdGraphicClear.Name = "cmdGraphicClear"
        Me.cmdGraphicClear.Size = New System.Drawing.Size(52, 26)
        Me.cmdGraphicClear.TabIndex = 63
        Me.cmdGraphicClear.Text = "Clear"
        Me.cmdGraphicClear.UseVisualStyleBackColor = True
        '
        'cmdPick
        '
        Me.cmdPick.Location = New System.Drawing.Point(87, 35)
        Me.cmdPick.Name = "cmdPick"
        Me.cmdPick.Size = New System.Drawing.Size(52, 26)
        Me.cmdPick.TabIndex = 62
        Me.cmdPick.Text = "Pick"
        Me.cmdPick.UseVisualStyleBackColor = True
        '
        'frmEditTrack
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(531, 394)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdBrowseFile)
        Me.Controls.Add(Me.tbTop)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.PanelPlayer)
        Me.Controls.Add(Me.txtLength)
        Me.Controls.Add(Me.chkLoop)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.txtFullPath)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEditTrack"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Track"
        Me.PanelPlayer.ResumeLayout(False)
        Me.tbTop.ResumeLayout(False)
        Me.tbTop.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pbGraphic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents txtFullPath As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents chkLoop As System.Windows.Forms.CheckBox
    Friend WithEvents txtLength As System.Windows.Forms.TextBox
    Friend WithEvents PanelPlayer As System.Windows.Forms.Panel
    Friend WithEvents lblSpeedMinus As System.Windows.Forms.Label
    Friend WithEvents lblSpeedPlus As System.Windows.Forms.Label
    Friend WithEvents lblSpeedZero As System.Windows.Forms.Label
    Friend WithEvents lblPitchMinus As System.Windows.Forms.Label
    Friend WithEvents lblPitchPlus As System.Windows.Forms.Label
    Friend WithEvents lblPitchZero As System.Windows.Forms.Label
    Friend WithEvents lblVolMinus As System.Windows.Forms.Label
    Friend WithEvents lblVolPlus As System.Windows.Forms.Label
    Friend WithEvents lblVolZero As System.Windows.Forms.Label
    Friend WithEvents lblPitchStatus As System.Windows.Forms.Label
    Friend WithEvents slPitchSlider As SharpLibrary.WinControls.VSkinnedSlider
    Friend WithEvents lblSpeedStatus As System.Windows.Forms.Label
    Friend WithEvents slSpeedSlider As SharpLibrary.WinControls.VSkinnedSlider
    Friend WithEvents lblVolumeStatus As System.Windows.Forms.Label
    Friend WithEvents slVolSlider As SharpLibrary.WinControls.VSkinnedSlider
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents tbTop As System.Windows.Forms.ToolStrip
    Friend WithEvents btnPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblSpacer As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents slImgExGray As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents slImgExBlk As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents slImgExBlk2 As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents slImgExRed As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents slImgExWht As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdBrowseFile As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pbGraphic As System.Windows.Forms.PictureBox
    Friend WithEvents cmdGraphicClear As System.Windows.Forms.Button
    Friend WithEvents cmdPick As System.Windows.Forms.Button
    Friend WithEvents txtGraphic As System.Windows.Forms.TextBox
    Friend WithEvents OpenGraphicDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
End Class
