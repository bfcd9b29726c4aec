<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAudio
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAudio))
        Me.sbBottom = New System.Windows.Forms.StatusStrip
        Me.lblFileName = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblTrackTime = New System.Windows.Forms.ToolStripStatusLabel
        Me.btnPause = New System.Windows.Forms.ToolStripButton
        Me.tbTop = New System.Windows.Forms.ToolStrip
        Me.btnPlay = New System.Windows.Forms.ToolStripButton
        Me.btnStop = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnClose = New System.Windows.Forms.ToolStripButton
        Me.PlayProgressBar1 = New PlayProgressBar4.PlayProgressBar4
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.panelPlayControls = New System.Windows.Forms.Panel
        Me.AxABAX1 = New AxABAXLib.AxABAX
        Me.PanelPlayer = New System.Windows.Forms.Panel
        Me.lblSpeedMinus = New System.Windows.Forms.Label
        Me.lblSpeedPlus = New System.Windows.Forms.Label
        Me.lblSpeedZero = New System.Windows.Forms.Label
        Me.lblPitchMinus = New System.Windows.Forms.Label
        Me.lblPitchPlus = New System.Windows.Forms.Label
        Me.lblPitchZero = New System.Windows.Forms.Label
        Me.lblVolMinus = New System.Windows.Forms.Label
        Me.lblVolPlus = New System.Windows.Forms.Label
        Me.lblVolZero = New System.Windows.Forms.Label
        Me.lblPitchStatus = New System.Windows.Forms.Label
        Me.slPitchSlider = New SharpLibrary.WinControls.VSkinnedSlider
        Me.lblSpeedStatus = New System.Windows.Forms.Label
        Me.slSpeedSlider = New SharpLibrary.WinControls.VSkinnedSlider
        Me.lblVolumeStatus = New System.Windows.Forms.Label
        Me.slVolSlider = New SharpLibrary.WinControls.VSkinnedSlider
        Me.slImgExGray = New SharpLibrary.WinControls.ImageListEx
        Me.slImgExBlk = New SharpLibrary.WinControls.ImageListEx
        Me.slImgExBlk2 = New SharpLibrary.WinControls.ImageListEx
        Me.slImgExRed = New SharpLibrary.WinControls.ImageListEx
        Me.slImgExWht = New SharpLibrary.WinControls.ImageListEx
        Me.sbBottom.SuspendLayout()
        Me.tbTop.SuspendLayout()
        Me.panelPlayControls.SuspendLayout()
        CType(Me.AxABAX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPlayer.SuspendLayout()
        Me.SuspendLayout()
        '
        'sbBottom
        '
        Me.sbBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblFileName, Me.lblTrackTime})
        Me.sbBottom.Location = New System.Drawing.Point(0, 231)
        Me.sbBottom.Name = "sbBottom"
        Me.sbBottom.Size = New System.Drawing.Size(339, 22)
        Me.sbBottom.SizingGrip = False
        Me.sbBottom.TabIndex = 58
        Me.sbBottom.Text = "Status"
        '
        'lblFileName
        '
        Me.lblFileName.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(259, 17)
        Me.lblFileName.Spring = True
        '
        'lblTrackTime
        '
        Me.lblTrackTime.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.lblTrackTime.Name = "lblTrackTime"
        Me.lblTrackTime.Size = New System.Drawing.Size(34, 17)
        Me.lblTrackTime.Text = "00:00"
        '
        'btnPause
        '
        Me.btnPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPause.Image = CType(resources.GetObject("btnPause.Image"), System.Drawing.Image)
        Me.btnPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(23, 22)
        Me.btnPause.Text = "Pause"
        '
        'tbTop
        '
        Me.tbTop.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbTop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPlay, Me.btnPause, Me.btnStop, Me.ToolStripSeparator1, Me.btnClose})
        Me.tbTop.Location = New System.Drawing.Point(0, 0)
        Me.tbTop.Name = "tbTop"
        Me.tbTop.Size = New System.Drawing.Size(339, 25)
        Me.tbTop.TabIndex = 59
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
        'btnClose
        '
        Me.btnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(40, 22)
        Me.btnClose.Text = "Close"
        '
        'PlayProgressBar1
        '
        Me.PlayProgressBar1.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.PlayProgressBar1.BackColor = System.Drawing.Color.Black
        Me.PlayProgressBar1.Location = New System.Drawing.Point(9, 28)
        Me.PlayProgressBar1.Margin = New System.Windows.Forms.Padding(4)
        Me.PlayProgressBar1.Maximum = 100
        Me.PlayProgressBar1.Minimum = 0
        Me.PlayProgressBar1.Name = "PlayProgressBar1"
        Me.PlayProgressBar1.ProgressBarColor = System.Drawing.Color.Blue
        Me.PlayProgressBar1.ProgressBarColor2 = System.Drawing.Color.Turquoise
        Me.PlayProgressBar1.ProgressBarText = System.Drawing.Color.White
        Me.PlayProgressBar1.ProgressBarText2 = System.Drawing.Color.Yellow
        Me.PlayProgressBar1.Size = New System.Drawing.Size(320, 20)
        Me.PlayProgressBar1.TabIndex = 61
        Me.PlayProgressBar1.Val1 = 0
        Me.PlayProgressBar1.Val2 = 0
        Me.PlayProgressBar1.Value = 0
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(9, 54)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(320, 20)
        Me.txtPath.TabIndex = 62
        '
        'panelPlayControls
        '
        Me.panelPlayControls.BackColor = System.Drawing.Color.SteelBlue
        Me.panelPlayControls.Controls.Add(Me.AxABAX1)
        Me.panelPlayControls.Controls.Add(Me.PanelPlayer)
        Me.panelPlayControls.Location = New System.Drawing.Point(9, 80)
        Me.panelPlayControls.Name = "panelPlayControls"
        Me.panelPlayControls.Size = New System.Drawing.Size(320, 139)
        Me.panelPlayControls.TabIndex = 63
        '
        'AxABAX1
        '
        Me.AxABAX1.Enabled = True
        Me.AxABAX1.Location = New System.Drawing.Point(238, 60)
        Me.AxABAX1.Name = "AxABAX1"
        Me.AxABAX1.OcxState = CType(resources.GetObject("AxABAX1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxABAX1.Size = New System.Drawing.Size(54, 71)
        Me.AxABAX1.TabIndex = 7
        Me.AxABAX1.Visible = False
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
        Me.PanelPlayer.Location = New System.Drawing.Point(5, 5)
        Me.PanelPlayer.Name = "PanelPlayer"
        Me.PanelPlayer.Size = New System.Drawing.Size(200, 120)
        Me.PanelPlayer.TabIndex = 6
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
        Me.slPitchSlider.Maximum = 150
        Me.slPitchSlider.Name = "slPitchSlider"
        Me.slPitchSlider.Size = New System.Drawing.Size(26, 100)
        Me.slPitchSlider.SliderBackground = CType(resources.GetObject("slPitchSlider.SliderBackground"), System.Drawing.Bitmap)
        Me.slPitchSlider.TabIndex = 10
        Me.slPitchSlider.Value = 75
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
        'frmAudio
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(339, 253)
        Me.Controls.Add(Me.panelPlayControls)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.PlayProgressBar1)
        Me.Controls.Add(Me.sbBottom)
        Me.Controls.Add(Me.tbTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(345, 277)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(345, 277)
        Me.Name = "frmAudio"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Audio"
        Me.TopMost = True
        Me.sbBottom.ResumeLayout(False)
        Me.sbBottom.PerformLayout()
        Me.tbTop.ResumeLayout(False)
        Me.tbTop.PerformLayout()
        Me.panelPlayControls.ResumeLayout(False)
        CType(Me.AxABAX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPlayer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents sbBottom As System.Windows.Forms.StatusStrip
    Friend WithEvents btnPause As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbTop As System.Windows.Forms.ToolStrip
    Friend WithEvents btnPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents PlayProgressBar1 As PlayProgressBar4.PlayProgressBar4
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents ToolTips As System.Windows.Forms.ToolTip
    Friend WithEvents panelPlayControls As System.Windows.Forms.Panel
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
    Friend WithEvents slImgExGray As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents slImgExBlk As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents slImgExBlk2 As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents slImgExRed As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents slImgExWht As SharpLibrary.WinControls.ImageListEx
    Friend WithEvents lblFileName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblTrackTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AxABAX1 As AxABAXLib.AxABAX
End Class
