Partial Class frmPreferences
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab21 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreferences))
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl21 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkSecondTry = New System.Windows.Forms.CheckBox()
        Me.cmdAmpsAudio = New System.Windows.Forms.Button()
        Me.chkAmpsPreview = New System.Windows.Forms.CheckBox()
        Me.cmdSetZinf = New System.Windows.Forms.Button()
        Me.cmdSetMediaPlayer = New System.Windows.Forms.Button()
        Me.cmdSetWinAmp = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPlayTarget = New System.Windows.Forms.TextBox()
        Me.txtPlayParams = New System.Windows.Forms.TextBox()
        Me.txtPlayerPath = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rbExternalPlayer = New System.Windows.Forms.RadioButton()
        Me.rbDefaultPlayer = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl17 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkHelpMediaMngr = New System.Windows.Forms.CheckBox()
        Me.chkSplashScreen = New System.Windows.Forms.CheckBox()
        Me.chkMaximize = New System.Windows.Forms.CheckBox()
        Me.lblScreenInfo00 = New System.Windows.Forms.Label()
        Me.lblScreenInfo = New System.Windows.Forms.Label()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.UltraColorPicker2 = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.UltraColorPicker1 = New Infragistics.Win.UltraWinEditors.UltraColorPicker()
        Me.rbCustomColor = New System.Windows.Forms.RadioButton()
        Me.rbNormal = New System.Windows.Forms.RadioButton()
        Me.grpSlider = New System.Windows.Forms.GroupBox()
        Me.sliderAlpha = New System.Windows.Forms.TrackBar()
        Me.lblLibraryFont = New System.Windows.Forms.Label()
        Me.numFont1 = New System.Windows.Forms.NumericUpDown()
        Me.chkBold1 = New System.Windows.Forms.CheckBox()
        Me.uFont1 = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.iGridSample = New TenTec.Windows.iGridLib.iGrid()
        Me.UltraTabPageControl16 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.panelSound = New System.Windows.Forms.Panel()
        Me.cmdAudition = New System.Windows.Forms.Button()
        Me.cmdAudacity = New System.Windows.Forms.Button()
        Me.cmdGoldWave = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdCE2000 = New System.Windows.Forms.Button()
        Me.txtTargetCommand = New System.Windows.Forms.TextBox()
        Me.txtParams = New System.Windows.Forms.TextBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.lblTargetCommand = New System.Windows.Forms.Label()
        Me.lblParams = New System.Windows.Forms.Label()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.rbEditor = New System.Windows.Forms.RadioButton()
        Me.rbNone = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl19 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.UltraTabPageControl22 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.chkMinTools = New System.Windows.Forms.CheckBox()
        Me.chkAMPSHighLight = New System.Windows.Forms.CheckBox()
        Me.UltraTabPageControl15 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkPromptDelete = New System.Windows.Forms.CheckBox()
        Me.chkPromptRemove = New System.Windows.Forms.CheckBox()
        Me.chkPromptAPEtags = New System.Windows.Forms.CheckBox()
        Me.chkPromptid3v2 = New System.Windows.Forms.CheckBox()
        Me.chkPromptid3v1 = New System.Windows.Forms.CheckBox()
        Me.chkPromptExit = New System.Windows.Forms.CheckBox()
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkAutoYear = New System.Windows.Forms.CheckBox()
        Me.chkAutoAlbum = New System.Windows.Forms.CheckBox()
        Me.chkAutoArtist = New System.Windows.Forms.CheckBox()
        Me.pnlAudioPlayer = New System.Windows.Forms.Panel()
        Me.uTabAudioPlayer = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage9 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpStyle = New System.Windows.Forms.GroupBox()
        Me.rbStyle8 = New System.Windows.Forms.RadioButton()
        Me.rbStyle7 = New System.Windows.Forms.RadioButton()
        Me.rbStyle6 = New System.Windows.Forms.RadioButton()
        Me.rbStyle5 = New System.Windows.Forms.RadioButton()
        Me.rbStyle4 = New System.Windows.Forms.RadioButton()
        Me.rbStyle3 = New System.Windows.Forms.RadioButton()
        Me.rbStyle2 = New System.Windows.Forms.RadioButton()
        Me.rbStyle1 = New System.Windows.Forms.RadioButton()
        Me.lblCatFont = New System.Windows.Forms.Label()
        Me.numFont3 = New System.Windows.Forms.NumericUpDown()
        Me.chkBold3 = New System.Windows.Forms.CheckBox()
        Me.uFont3 = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.panelCatSample = New System.Windows.Forms.Panel()
        Me.chkCatS4 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCatS3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCatS2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCatS1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblPropHeading = New System.Windows.Forms.Label()
        Me.numFont5 = New System.Windows.Forms.NumericUpDown()
        Me.uFont5 = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.ugBox1 = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.UltraExpandableGroupBoxPanel1 = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.IGridFields = New TenTec.Windows.iGridLib.iGrid()
        Me.lblPropertiesFont = New System.Windows.Forms.Label()
        Me.numFont4 = New System.Windows.Forms.NumericUpDown()
        Me.chkBold4 = New System.Windows.Forms.CheckBox()
        Me.uFont4 = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tmrClock = New System.Windows.Forms.Timer(Me.components)
        Me.iGridPrefs = New TenTec.Windows.iGridLib.iGrid()
        Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlDisplay = New System.Windows.Forms.Panel()
        Me.uTabDisplay = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage4 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlFonts = New System.Windows.Forms.Panel()
        Me.uTabFonts = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlAudioEditor = New System.Windows.Forms.Panel()
        Me.uTabAudioEditor = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage5 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlBlank = New System.Windows.Forms.Panel()
        Me.uTabBlank = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage7 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.pnlAdvanced = New System.Windows.Forms.Panel()
        Me.uTabAdvanced = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage10 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlAutoComplete = New System.Windows.Forms.Panel()
        Me.uTabAutoComplete = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl21.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.UltraTabPageControl17.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.UltraColorPicker2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraColorPicker1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSlider.SuspendLayout()
        CType(Me.sliderAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFont1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iGridSample, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl16.SuspendLayout()
        Me.panelSound.SuspendLayout()
        Me.UltraTabPageControl19.SuspendLayout()
        Me.UltraTabPageControl22.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.UltraTabPageControl15.SuspendLayout()
        Me.UltraTabPageControl14.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.pnlAudioPlayer.SuspendLayout()
        CType(Me.uTabAudioPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uTabAudioPlayer.SuspendLayout()
        Me.UltraTabPageControl13.SuspendLayout()
        Me.grpStyle.SuspendLayout()
        CType(Me.numFont3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelCatSample.SuspendLayout()
        CType(Me.chkCatS4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatS3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatS2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatS1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.numFont5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugBox1.SuspendLayout()
        Me.UltraExpandableGroupBoxPanel1.SuspendLayout()
        CType(Me.IGridFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFont4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iGridPrefs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDisplay.SuspendLayout()
        CType(Me.uTabDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uTabDisplay.SuspendLayout()
        Me.pnlFonts.SuspendLayout()
        CType(Me.uTabFonts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uTabFonts.SuspendLayout()
        Me.pnlAudioEditor.SuspendLayout()
        CType(Me.uTabAudioEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uTabAudioEditor.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBlank.SuspendLayout()
        CType(Me.uTabBlank, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uTabBlank.SuspendLayout()
        Me.pnlAdvanced.SuspendLayout()
        CType(Me.uTabAdvanced, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uTabAdvanced.SuspendLayout()
        Me.pnlAutoComplete.SuspendLayout()
        CType(Me.uTabAutoComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uTabAutoComplete.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl21
        '
        Me.UltraTabPageControl21.Controls.Add(Me.Panel5)
        Me.UltraTabPageControl21.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl21.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl21.Name = "UltraTabPageControl21"
        Me.UltraTabPageControl21.Size = New System.Drawing.Size(509, 94)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Controls.Add(Me.chkSecondTry)
        Me.Panel5.Controls.Add(Me.cmdAmpsAudio)
        Me.Panel5.Controls.Add(Me.chkAmpsPreview)
        Me.Panel5.Controls.Add(Me.cmdSetZinf)
        Me.Panel5.Controls.Add(Me.cmdSetMediaPlayer)
        Me.Panel5.Controls.Add(Me.cmdSetWinAmp)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Controls.Add(Me.txtPlayTarget)
        Me.Panel5.Controls.Add(Me.txtPlayParams)
        Me.Panel5.Controls.Add(Me.txtPlayerPath)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Controls.Add(Me.rbExternalPlayer)
        Me.Panel5.Controls.Add(Me.rbDefaultPlayer)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(509, 94)
        Me.Panel5.TabIndex = 0
        '
        'chkSecondTry
        '
        Me.chkSecondTry.AutoSize = True
        Me.chkSecondTry.Checked = True
        Me.chkSecondTry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSecondTry.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkSecondTry.Location = New System.Drawing.Point(16, 40)
        Me.chkSecondTry.Name = "chkSecondTry"
        Me.chkSecondTry.Size = New System.Drawing.Size(226, 17)
        Me.chkSecondTry.TabIndex = 33
        Me.chkSecondTry.Text = "Try another player if the file doesn't open"
        Me.chkSecondTry.UseVisualStyleBackColor = True
        '
        'cmdAmpsAudio
        '
        Me.cmdAmpsAudio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdAmpsAudio.Location = New System.Drawing.Point(343, 16)
        Me.cmdAmpsAudio.Name = "cmdAmpsAudio"
        Me.cmdAmpsAudio.Size = New System.Drawing.Size(120, 23)
        Me.cmdAmpsAudio.TabIndex = 32
        Me.cmdAmpsAudio.Text = "Configure Audio"
        Me.cmdAmpsAudio.UseVisualStyleBackColor = True
        '
        'chkAmpsPreview
        '
        Me.chkAmpsPreview.AutoSize = True
        Me.chkAmpsPreview.Checked = True
        Me.chkAmpsPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAmpsPreview.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkAmpsPreview.Location = New System.Drawing.Point(15, 16)
        Me.chkAmpsPreview.Name = "chkAmpsPreview"
        Me.chkAmpsPreview.Size = New System.Drawing.Size(301, 17)
        Me.chkAmpsPreview.TabIndex = 30
        Me.chkAmpsPreview.Text = "Use the AMPS preview player (requires AMPS installation)"
        Me.chkAmpsPreview.UseVisualStyleBackColor = True
        '
        'cmdSetZinf
        '
        Me.cmdSetZinf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdSetZinf.Location = New System.Drawing.Point(291, 293)
        Me.cmdSetZinf.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdSetZinf.Name = "cmdSetZinf"
        Me.cmdSetZinf.Size = New System.Drawing.Size(87, 24)
        Me.cmdSetZinf.TabIndex = 29
        Me.cmdSetZinf.Text = "Zinf"
        Me.cmdSetZinf.UseVisualStyleBackColor = True
        '
        'cmdSetMediaPlayer
        '
        Me.cmdSetMediaPlayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdSetMediaPlayer.Location = New System.Drawing.Point(99, 293)
        Me.cmdSetMediaPlayer.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdSetMediaPlayer.Name = "cmdSetMediaPlayer"
        Me.cmdSetMediaPlayer.Size = New System.Drawing.Size(87, 24)
        Me.cmdSetMediaPlayer.TabIndex = 28
        Me.cmdSetMediaPlayer.Text = "Media Player"
        Me.cmdSetMediaPlayer.UseVisualStyleBackColor = True
        '
        'cmdSetWinAmp
        '
        Me.cmdSetWinAmp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdSetWinAmp.Location = New System.Drawing.Point(195, 293)
        Me.cmdSetWinAmp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdSetWinAmp.Name = "cmdSetWinAmp"
        Me.cmdSetWinAmp.Size = New System.Drawing.Size(87, 24)
        Me.cmdSetWinAmp.TabIndex = 22
        Me.cmdSetWinAmp.Text = "WinAmp"
        Me.cmdSetWinAmp.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(96, 275)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(367, 19)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Presets"
        '
        'txtPlayTarget
        '
        Me.txtPlayTarget.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtPlayTarget.Location = New System.Drawing.Point(83, 237)
        Me.txtPlayTarget.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPlayTarget.Name = "txtPlayTarget"
        Me.txtPlayTarget.Size = New System.Drawing.Size(368, 21)
        Me.txtPlayTarget.TabIndex = 20
        '
        'txtPlayParams
        '
        Me.txtPlayParams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtPlayParams.Location = New System.Drawing.Point(84, 182)
        Me.txtPlayParams.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPlayParams.Name = "txtPlayParams"
        Me.txtPlayParams.Size = New System.Drawing.Size(367, 21)
        Me.txtPlayParams.TabIndex = 19
        '
        'txtPlayerPath
        '
        Me.txtPlayerPath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtPlayerPath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.txtPlayerPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtPlayerPath.Location = New System.Drawing.Point(84, 130)
        Me.txtPlayerPath.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPlayerPath.Name = "txtPlayerPath"
        Me.txtPlayerPath.Size = New System.Drawing.Size(368, 21)
        Me.txtPlayerPath.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.Location = New System.Drawing.Point(84, 216)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(367, 19)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Target command for Play Track"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.Location = New System.Drawing.Point(82, 160)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 19)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Parameters"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(84, 109)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(367, 19)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Program Path"
        '
        'rbExternalPlayer
        '
        Me.rbExternalPlayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbExternalPlayer.Location = New System.Drawing.Point(16, 88)
        Me.rbExternalPlayer.Margin = New System.Windows.Forms.Padding(2)
        Me.rbExternalPlayer.Name = "rbExternalPlayer"
        Me.rbExternalPlayer.Size = New System.Drawing.Size(467, 17)
        Me.rbExternalPlayer.TabIndex = 14
        Me.rbExternalPlayer.Text = "Use 3rd party player"
        Me.rbExternalPlayer.UseVisualStyleBackColor = True
        '
        'rbDefaultPlayer
        '
        Me.rbDefaultPlayer.Checked = True
        Me.rbDefaultPlayer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbDefaultPlayer.Location = New System.Drawing.Point(16, 64)
        Me.rbDefaultPlayer.Margin = New System.Windows.Forms.Padding(2)
        Me.rbDefaultPlayer.Name = "rbDefaultPlayer"
        Me.rbDefaultPlayer.Size = New System.Drawing.Size(467, 20)
        Me.rbDefaultPlayer.TabIndex = 13
        Me.rbDefaultPlayer.TabStop = True
        Me.rbDefaultPlayer.Text = "Run the media (player selected by file type)"
        Me.rbDefaultPlayer.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl17
        '
        Me.UltraTabPageControl17.Controls.Add(Me.Panel1)
        Me.UltraTabPageControl17.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl17.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl17.Name = "UltraTabPageControl17"
        Me.UltraTabPageControl17.Size = New System.Drawing.Size(121, 80)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkHelpMediaMngr)
        Me.Panel1.Controls.Add(Me.chkSplashScreen)
        Me.Panel1.Controls.Add(Me.chkMaximize)
        Me.Panel1.Controls.Add(Me.lblScreenInfo00)
        Me.Panel1.Controls.Add(Me.lblScreenInfo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(121, 80)
        Me.Panel1.TabIndex = 0
        '
        'chkHelpMediaMngr
        '
        Me.chkHelpMediaMngr.BackColor = System.Drawing.Color.Transparent
        Me.chkHelpMediaMngr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkHelpMediaMngr.Location = New System.Drawing.Point(15, 181)
        Me.chkHelpMediaMngr.Margin = New System.Windows.Forms.Padding(2)
        Me.chkHelpMediaMngr.Name = "chkHelpMediaMngr"
        Me.chkHelpMediaMngr.Size = New System.Drawing.Size(508, 20)
        Me.chkHelpMediaMngr.TabIndex = 20
        Me.chkHelpMediaMngr.Text = "Show help balloons in Media Manager"
        Me.chkHelpMediaMngr.UseVisualStyleBackColor = False
        '
        'chkSplashScreen
        '
        Me.chkSplashScreen.BackColor = System.Drawing.Color.Transparent
        Me.chkSplashScreen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkSplashScreen.Location = New System.Drawing.Point(15, 118)
        Me.chkSplashScreen.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSplashScreen.Name = "chkSplashScreen"
        Me.chkSplashScreen.Size = New System.Drawing.Size(508, 20)
        Me.chkSplashScreen.TabIndex = 18
        Me.chkSplashScreen.Text = "Show splash screen"
        Me.chkSplashScreen.UseVisualStyleBackColor = False
        '
        'chkMaximize
        '
        Me.chkMaximize.BackColor = System.Drawing.Color.Transparent
        Me.chkMaximize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkMaximize.Location = New System.Drawing.Point(15, 93)
        Me.chkMaximize.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMaximize.Name = "chkMaximize"
        Me.chkMaximize.Size = New System.Drawing.Size(508, 20)
        Me.chkMaximize.TabIndex = 17
        Me.chkMaximize.Text = "Maximize on load"
        Me.chkMaximize.UseVisualStyleBackColor = False
        '
        'lblScreenInfo00
        '
        Me.lblScreenInfo00.BackColor = System.Drawing.Color.Transparent
        Me.lblScreenInfo00.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblScreenInfo00.Location = New System.Drawing.Point(30, 40)
        Me.lblScreenInfo00.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblScreenInfo00.Name = "lblScreenInfo00"
        Me.lblScreenInfo00.Size = New System.Drawing.Size(508, 20)
        Me.lblScreenInfo00.TabIndex = 16
        Me.lblScreenInfo00.Text = "1024 x 768"
        '
        'lblScreenInfo
        '
        Me.lblScreenInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblScreenInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblScreenInfo.Location = New System.Drawing.Point(19, 18)
        Me.lblScreenInfo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblScreenInfo.Name = "lblScreenInfo"
        Me.lblScreenInfo.Size = New System.Drawing.Size(508, 20)
        Me.lblScreenInfo.TabIndex = 15
        Me.lblScreenInfo.Text = "Your Screen Resolution:"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.Label7)
        Me.UltraTabPageControl1.Controls.Add(Me.Label6)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraColorPicker2)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraColorPicker1)
        Me.UltraTabPageControl1.Controls.Add(Me.rbCustomColor)
        Me.UltraTabPageControl1.Controls.Add(Me.rbNormal)
        Me.UltraTabPageControl1.Controls.Add(Me.grpSlider)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLibraryFont)
        Me.UltraTabPageControl1.Controls.Add(Me.numFont1)
        Me.UltraTabPageControl1.Controls.Add(Me.chkBold1)
        Me.UltraTabPageControl1.Controls.Add(Me.uFont1)
        Me.UltraTabPageControl1.Controls.Add(Me.iGridSample)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(99, 41)
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label7.Location = New System.Drawing.Point(62, 173)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 18)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Color2:"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.Location = New System.Drawing.Point(62, 148)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 18)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Color1:"
        '
        'UltraColorPicker2
        '
        Me.UltraColorPicker2.Color = System.Drawing.SystemColors.Window
        Me.UltraColorPicker2.Location = New System.Drawing.Point(143, 170)
        Me.UltraColorPicker2.Name = "UltraColorPicker2"
        Me.UltraColorPicker2.Size = New System.Drawing.Size(185, 23)
        Me.UltraColorPicker2.TabIndex = 23
        Me.UltraColorPicker2.Text = "Window"
        '
        'UltraColorPicker1
        '
        Me.UltraColorPicker1.Color = System.Drawing.SystemColors.Window
        Me.UltraColorPicker1.Location = New System.Drawing.Point(143, 143)
        Me.UltraColorPicker1.Name = "UltraColorPicker1"
        Me.UltraColorPicker1.Size = New System.Drawing.Size(185, 23)
        Me.UltraColorPicker1.TabIndex = 22
        Me.UltraColorPicker1.Text = "Window"
        '
        'rbCustomColor
        '
        Me.rbCustomColor.AutoSize = True
        Me.rbCustomColor.BackColor = System.Drawing.Color.Transparent
        Me.rbCustomColor.Location = New System.Drawing.Point(30, 116)
        Me.rbCustomColor.Name = "rbCustomColor"
        Me.rbCustomColor.Size = New System.Drawing.Size(167, 18)
        Me.rbCustomColor.TabIndex = 21
        Me.rbCustomColor.Text = "Specify background colors"
        Me.rbCustomColor.UseVisualStyleBackColor = False
        '
        'rbNormal
        '
        Me.rbNormal.AutoSize = True
        Me.rbNormal.BackColor = System.Drawing.Color.Transparent
        Me.rbNormal.Checked = True
        Me.rbNormal.Location = New System.Drawing.Point(30, 94)
        Me.rbNormal.Name = "rbNormal"
        Me.rbNormal.Size = New System.Drawing.Size(185, 18)
        Me.rbNormal.TabIndex = 20
        Me.rbNormal.TabStop = True
        Me.rbNormal.Text = "Use default background color"
        Me.rbNormal.UseVisualStyleBackColor = False
        '
        'grpSlider
        '
        Me.grpSlider.BackColor = System.Drawing.Color.Transparent
        Me.grpSlider.Controls.Add(Me.sliderAlpha)
        Me.grpSlider.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.grpSlider.Location = New System.Drawing.Point(21, 214)
        Me.grpSlider.Margin = New System.Windows.Forms.Padding(2)
        Me.grpSlider.Name = "grpSlider"
        Me.grpSlider.Padding = New System.Windows.Forms.Padding(2)
        Me.grpSlider.Size = New System.Drawing.Size(266, 58)
        Me.grpSlider.TabIndex = 19
        Me.grpSlider.TabStop = False
        Me.grpSlider.Text = "Scrollbar Transparency (Alpha):"
        '
        'sliderAlpha
        '
        Me.sliderAlpha.AutoSize = False
        Me.sliderAlpha.LargeChange = 10
        Me.sliderAlpha.Location = New System.Drawing.Point(9, 18)
        Me.sliderAlpha.Margin = New System.Windows.Forms.Padding(2)
        Me.sliderAlpha.Maximum = 100
        Me.sliderAlpha.Name = "sliderAlpha"
        Me.sliderAlpha.Size = New System.Drawing.Size(246, 27)
        Me.sliderAlpha.TabIndex = 19
        Me.sliderAlpha.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblLibraryFont
        '
        Me.lblLibraryFont.BackColor = System.Drawing.Color.Transparent
        Me.lblLibraryFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblLibraryFont.Location = New System.Drawing.Point(19, 26)
        Me.lblLibraryFont.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblLibraryFont.Name = "lblLibraryFont"
        Me.lblLibraryFont.Size = New System.Drawing.Size(327, 18)
        Me.lblLibraryFont.TabIndex = 6
        Me.lblLibraryFont.Text = "Library Font:"
        '
        'numFont1
        '
        Me.numFont1.Location = New System.Drawing.Point(218, 47)
        Me.numFont1.Margin = New System.Windows.Forms.Padding(2)
        Me.numFont1.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numFont1.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numFont1.Name = "numFont1"
        Me.numFont1.Size = New System.Drawing.Size(58, 22)
        Me.numFont1.TabIndex = 4
        Me.numFont1.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'chkBold1
        '
        Me.chkBold1.AutoSize = True
        Me.chkBold1.BackColor = System.Drawing.Color.Transparent
        Me.chkBold1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkBold1.Location = New System.Drawing.Point(282, 49)
        Me.chkBold1.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBold1.Name = "chkBold1"
        Me.chkBold1.Size = New System.Drawing.Size(46, 17)
        Me.chkBold1.TabIndex = 3
        Me.chkBold1.Text = "Bold"
        Me.chkBold1.UseVisualStyleBackColor = False
        '
        'uFont1
        '
        Me.uFont1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont1.LimitToList = True
        Me.uFont1.Location = New System.Drawing.Point(30, 47)
        Me.uFont1.Margin = New System.Windows.Forms.Padding(2)
        Me.uFont1.Name = "uFont1"
        Me.uFont1.ShowFontTypeIndicator = False
        Me.uFont1.Size = New System.Drawing.Size(182, 23)
        Me.uFont1.TabIndex = 1
        Me.uFont1.Text = "Font1"
        '
        'iGridSample
        '
        Me.iGridSample.ForeColor = System.Drawing.SystemColors.WindowText
        Me.iGridSample.Header.Height = 21
        Me.iGridSample.Location = New System.Drawing.Point(350, 40)
        Me.iGridSample.Margin = New System.Windows.Forms.Padding(2)
        Me.iGridSample.Name = "iGridSample"
        Me.iGridSample.Size = New System.Drawing.Size(219, 191)
        Me.iGridSample.TabIndex = 0
        Me.iGridSample.TreeCol = Nothing
        Me.iGridSample.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'UltraTabPageControl16
        '
        Me.UltraTabPageControl16.Controls.Add(Me.panelSound)
        Me.UltraTabPageControl16.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl16.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl16.Name = "UltraTabPageControl16"
        Me.UltraTabPageControl16.Size = New System.Drawing.Size(113, 19)
        '
        'panelSound
        '
        Me.panelSound.BackColor = System.Drawing.Color.Transparent
        Me.panelSound.Controls.Add(Me.cmdAudition)
        Me.panelSound.Controls.Add(Me.cmdAudacity)
        Me.panelSound.Controls.Add(Me.cmdGoldWave)
        Me.panelSound.Controls.Add(Me.Label1)
        Me.panelSound.Controls.Add(Me.cmdCE2000)
        Me.panelSound.Controls.Add(Me.txtTargetCommand)
        Me.panelSound.Controls.Add(Me.txtParams)
        Me.panelSound.Controls.Add(Me.txtPath)
        Me.panelSound.Controls.Add(Me.lblTargetCommand)
        Me.panelSound.Controls.Add(Me.lblParams)
        Me.panelSound.Controls.Add(Me.lblPath)
        Me.panelSound.Controls.Add(Me.rbEditor)
        Me.panelSound.Controls.Add(Me.rbNone)
        Me.panelSound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelSound.Location = New System.Drawing.Point(0, 0)
        Me.panelSound.Margin = New System.Windows.Forms.Padding(2)
        Me.panelSound.Name = "panelSound"
        Me.panelSound.Size = New System.Drawing.Size(113, 19)
        Me.panelSound.TabIndex = 0
        '
        'cmdAudition
        '
        Me.cmdAudition.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdAudition.Location = New System.Drawing.Point(181, 271)
        Me.cmdAudition.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdAudition.Name = "cmdAudition"
        Me.cmdAudition.Size = New System.Drawing.Size(87, 24)
        Me.cmdAudition.TabIndex = 13
        Me.cmdAudition.Text = "Audition 2.0"
        Me.cmdAudition.UseVisualStyleBackColor = True
        '
        'cmdAudacity
        '
        Me.cmdAudacity.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdAudacity.Location = New System.Drawing.Point(84, 271)
        Me.cmdAudacity.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdAudacity.Name = "cmdAudacity"
        Me.cmdAudacity.Size = New System.Drawing.Size(87, 24)
        Me.cmdAudacity.TabIndex = 12
        Me.cmdAudacity.Text = "Audacity"
        Me.cmdAudacity.UseVisualStyleBackColor = True
        '
        'cmdGoldWave
        '
        Me.cmdGoldWave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdGoldWave.Location = New System.Drawing.Point(364, 271)
        Me.cmdGoldWave.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdGoldWave.Name = "cmdGoldWave"
        Me.cmdGoldWave.Size = New System.Drawing.Size(87, 24)
        Me.cmdGoldWave.TabIndex = 11
        Me.cmdGoldWave.Text = "Goldwave"
        Me.cmdGoldWave.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.Location = New System.Drawing.Point(82, 250)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(367, 19)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Presets"
        '
        'cmdCE2000
        '
        Me.cmdCE2000.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmdCE2000.Location = New System.Drawing.Point(272, 271)
        Me.cmdCE2000.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCE2000.Name = "cmdCE2000"
        Me.cmdCE2000.Size = New System.Drawing.Size(87, 24)
        Me.cmdCE2000.TabIndex = 9
        Me.cmdCE2000.Text = "Cool Edit 2000"
        Me.cmdCE2000.UseVisualStyleBackColor = True
        '
        'txtTargetCommand
        '
        Me.txtTargetCommand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtTargetCommand.Location = New System.Drawing.Point(84, 215)
        Me.txtTargetCommand.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTargetCommand.Name = "txtTargetCommand"
        Me.txtTargetCommand.Size = New System.Drawing.Size(368, 21)
        Me.txtTargetCommand.TabIndex = 8
        '
        'txtParams
        '
        Me.txtParams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtParams.Location = New System.Drawing.Point(84, 158)
        Me.txtParams.Margin = New System.Windows.Forms.Padding(2)
        Me.txtParams.Name = "txtParams"
        Me.txtParams.Size = New System.Drawing.Size(368, 21)
        Me.txtParams.TabIndex = 7
        '
        'txtPath
        '
        Me.txtPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtPath.Location = New System.Drawing.Point(84, 106)
        Me.txtPath.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(368, 21)
        Me.txtPath.TabIndex = 6
        '
        'lblTargetCommand
        '
        Me.lblTargetCommand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTargetCommand.Location = New System.Drawing.Point(82, 194)
        Me.lblTargetCommand.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTargetCommand.Name = "lblTargetCommand"
        Me.lblTargetCommand.Size = New System.Drawing.Size(367, 19)
        Me.lblTargetCommand.TabIndex = 5
        Me.lblTargetCommand.Text = "Target Command for Edit Track"
        '
        'lblParams
        '
        Me.lblParams.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblParams.Location = New System.Drawing.Point(82, 136)
        Me.lblParams.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblParams.Name = "lblParams"
        Me.lblParams.Size = New System.Drawing.Size(369, 19)
        Me.lblParams.TabIndex = 4
        Me.lblParams.Text = "Parameters"
        '
        'lblPath
        '
        Me.lblPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblPath.Location = New System.Drawing.Point(84, 85)
        Me.lblPath.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(367, 19)
        Me.lblPath.TabIndex = 2
        Me.lblPath.Text = "Program Path"
        '
        'rbEditor
        '
        Me.rbEditor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbEditor.Location = New System.Drawing.Point(16, 59)
        Me.rbEditor.Margin = New System.Windows.Forms.Padding(2)
        Me.rbEditor.Name = "rbEditor"
        Me.rbEditor.Size = New System.Drawing.Size(467, 17)
        Me.rbEditor.TabIndex = 1
        Me.rbEditor.Text = "Use Sound Editor:"
        Me.rbEditor.UseVisualStyleBackColor = True
        '
        'rbNone
        '
        Me.rbNone.Checked = True
        Me.rbNone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.rbNone.Location = New System.Drawing.Point(16, 22)
        Me.rbNone.Margin = New System.Windows.Forms.Padding(2)
        Me.rbNone.Name = "rbNone"
        Me.rbNone.Size = New System.Drawing.Size(467, 20)
        Me.rbNone.TabIndex = 0
        Me.rbNone.TabStop = True
        Me.rbNone.Text = "None"
        Me.rbNone.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl19
        '
        Me.UltraTabPageControl19.Controls.Add(Me.Panel3)
        Me.UltraTabPageControl19.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl19.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl19.Name = "UltraTabPageControl19"
        Me.UltraTabPageControl19.Size = New System.Drawing.Size(581, 20)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(581, 20)
        Me.Panel3.TabIndex = 0
        '
        'UltraTabPageControl22
        '
        Me.UltraTabPageControl22.Controls.Add(Me.Panel6)
        Me.UltraTabPageControl22.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl22.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl22.Name = "UltraTabPageControl22"
        Me.UltraTabPageControl22.Size = New System.Drawing.Size(198, 107)
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.Controls.Add(Me.chkMinTools)
        Me.Panel6.Controls.Add(Me.chkAMPSHighLight)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(198, 107)
        Me.Panel6.TabIndex = 0
        '
        'chkMinTools
        '
        Me.chkMinTools.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkMinTools.Location = New System.Drawing.Point(16, 49)
        Me.chkMinTools.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMinTools.Name = "chkMinTools"
        Me.chkMinTools.Size = New System.Drawing.Size(470, 20)
        Me.chkMinTools.TabIndex = 10
        Me.chkMinTools.Text = "Minimize application when running track tools"
        Me.chkMinTools.UseVisualStyleBackColor = True
        '
        'chkAMPSHighLight
        '
        Me.chkAMPSHighLight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkAMPSHighLight.Location = New System.Drawing.Point(16, 16)
        Me.chkAMPSHighLight.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAMPSHighLight.Name = "chkAMPSHighLight"
        Me.chkAMPSHighLight.Size = New System.Drawing.Size(470, 20)
        Me.chkAMPSHighLight.TabIndex = 9
        Me.chkAMPSHighLight.Text = "Use AMPS semi-transparent highlight color"
        Me.chkAMPSHighLight.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl15
        '
        Me.UltraTabPageControl15.Controls.Add(Me.chkPromptDelete)
        Me.UltraTabPageControl15.Controls.Add(Me.chkPromptRemove)
        Me.UltraTabPageControl15.Controls.Add(Me.chkPromptAPEtags)
        Me.UltraTabPageControl15.Controls.Add(Me.chkPromptid3v2)
        Me.UltraTabPageControl15.Controls.Add(Me.chkPromptid3v1)
        Me.UltraTabPageControl15.Controls.Add(Me.chkPromptExit)
        Me.UltraTabPageControl15.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl15.Size = New System.Drawing.Size(198, 107)
        '
        'chkPromptDelete
        '
        Me.chkPromptDelete.BackColor = System.Drawing.Color.Transparent
        Me.chkPromptDelete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkPromptDelete.Location = New System.Drawing.Point(16, 181)
        Me.chkPromptDelete.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPromptDelete.Name = "chkPromptDelete"
        Me.chkPromptDelete.Size = New System.Drawing.Size(470, 20)
        Me.chkPromptDelete.TabIndex = 22
        Me.chkPromptDelete.Text = "Prompt to DELETE tracks from the hard drive"
        Me.chkPromptDelete.UseVisualStyleBackColor = False
        '
        'chkPromptRemove
        '
        Me.chkPromptRemove.BackColor = System.Drawing.Color.Transparent
        Me.chkPromptRemove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkPromptRemove.Location = New System.Drawing.Point(16, 157)
        Me.chkPromptRemove.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPromptRemove.Name = "chkPromptRemove"
        Me.chkPromptRemove.Size = New System.Drawing.Size(470, 20)
        Me.chkPromptRemove.TabIndex = 21
        Me.chkPromptRemove.Text = "Prompt to remove tracks from the library"
        Me.chkPromptRemove.UseVisualStyleBackColor = False
        '
        'chkPromptAPEtags
        '
        Me.chkPromptAPEtags.BackColor = System.Drawing.Color.Transparent
        Me.chkPromptAPEtags.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkPromptAPEtags.Location = New System.Drawing.Point(16, 115)
        Me.chkPromptAPEtags.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPromptAPEtags.Name = "chkPromptAPEtags"
        Me.chkPromptAPEtags.Size = New System.Drawing.Size(470, 20)
        Me.chkPromptAPEtags.TabIndex = 20
        Me.chkPromptAPEtags.Text = "Prompt to remove APE tags"
        Me.chkPromptAPEtags.UseVisualStyleBackColor = False
        '
        'chkPromptid3v2
        '
        Me.chkPromptid3v2.BackColor = System.Drawing.Color.Transparent
        Me.chkPromptid3v2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkPromptid3v2.Location = New System.Drawing.Point(16, 91)
        Me.chkPromptid3v2.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPromptid3v2.Name = "chkPromptid3v2"
        Me.chkPromptid3v2.Size = New System.Drawing.Size(470, 20)
        Me.chkPromptid3v2.TabIndex = 19
        Me.chkPromptid3v2.Text = "Prompt to remove id3v2 tags"
        Me.chkPromptid3v2.UseVisualStyleBackColor = False
        '
        'chkPromptid3v1
        '
        Me.chkPromptid3v1.BackColor = System.Drawing.Color.Transparent
        Me.chkPromptid3v1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkPromptid3v1.Location = New System.Drawing.Point(16, 67)
        Me.chkPromptid3v1.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPromptid3v1.Name = "chkPromptid3v1"
        Me.chkPromptid3v1.Size = New System.Drawing.Size(470, 20)
        Me.chkPromptid3v1.TabIndex = 18
        Me.chkPromptid3v1.Text = "Prompt to remove id3v1 tags"
        Me.chkPromptid3v1.UseVisualStyleBackColor = False
        '
        'chkPromptExit
        '
        Me.chkPromptExit.BackColor = System.Drawing.Color.Transparent
        Me.chkPromptExit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkPromptExit.Location = New System.Drawing.Point(16, 16)
        Me.chkPromptExit.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPromptExit.Name = "chkPromptExit"
        Me.chkPromptExit.Size = New System.Drawing.Size(470, 20)
        Me.chkPromptExit.TabIndex = 13
        Me.chkPromptExit.Text = "Prompt to exit program"
        Me.chkPromptExit.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.Panel4)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl14.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(159, 108)
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.chkAutoYear)
        Me.Panel4.Controls.Add(Me.chkAutoAlbum)
        Me.Panel4.Controls.Add(Me.chkAutoArtist)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(159, 108)
        Me.Panel4.TabIndex = 0
        '
        'chkAutoYear
        '
        Me.chkAutoYear.AutoSize = True
        Me.chkAutoYear.Checked = True
        Me.chkAutoYear.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoYear.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkAutoYear.Location = New System.Drawing.Point(17, 63)
        Me.chkAutoYear.Name = "chkAutoYear"
        Me.chkAutoYear.Size = New System.Drawing.Size(96, 17)
        Me.chkAutoYear.TabIndex = 33
        Me.chkAutoYear.Text = "Complete Year"
        Me.chkAutoYear.UseVisualStyleBackColor = True
        '
        'chkAutoAlbum
        '
        Me.chkAutoAlbum.AutoSize = True
        Me.chkAutoAlbum.Checked = True
        Me.chkAutoAlbum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoAlbum.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkAutoAlbum.Location = New System.Drawing.Point(17, 40)
        Me.chkAutoAlbum.Name = "chkAutoAlbum"
        Me.chkAutoAlbum.Size = New System.Drawing.Size(103, 17)
        Me.chkAutoAlbum.TabIndex = 32
        Me.chkAutoAlbum.Text = "Complete Album"
        Me.chkAutoAlbum.UseVisualStyleBackColor = True
        '
        'chkAutoArtist
        '
        Me.chkAutoArtist.AutoSize = True
        Me.chkAutoArtist.Checked = True
        Me.chkAutoArtist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoArtist.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkAutoArtist.Location = New System.Drawing.Point(17, 17)
        Me.chkAutoArtist.Name = "chkAutoArtist"
        Me.chkAutoArtist.Size = New System.Drawing.Size(100, 17)
        Me.chkAutoArtist.TabIndex = 31
        Me.chkAutoArtist.Text = "Complete Artist"
        Me.chkAutoArtist.UseVisualStyleBackColor = True
        '
        'pnlAudioPlayer
        '
        Me.pnlAudioPlayer.Controls.Add(Me.uTabAudioPlayer)
        Me.pnlAudioPlayer.Location = New System.Drawing.Point(192, 234)
        Me.pnlAudioPlayer.Name = "pnlAudioPlayer"
        Me.pnlAudioPlayer.Size = New System.Drawing.Size(513, 117)
        Me.pnlAudioPlayer.TabIndex = 15
        '
        'uTabAudioPlayer
        '
        Appearance1.BackColor = System.Drawing.Color.Silver
        Appearance1.BackColor2 = System.Drawing.Color.White
        Appearance1.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.uTabAudioPlayer.Appearance = Appearance1
        Me.uTabAudioPlayer.Controls.Add(Me.UltraTabSharedControlsPage9)
        Me.uTabAudioPlayer.Controls.Add(Me.UltraTabPageControl21)
        Me.uTabAudioPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uTabAudioPlayer.Location = New System.Drawing.Point(0, 0)
        Me.uTabAudioPlayer.Margin = New System.Windows.Forms.Padding(2)
        Me.uTabAudioPlayer.Name = "uTabAudioPlayer"
        Me.uTabAudioPlayer.SharedControlsPage = Me.UltraTabSharedControlsPage9
        Me.uTabAudioPlayer.Size = New System.Drawing.Size(513, 117)
        Appearance2.BackColor = System.Drawing.SystemColors.Control
        Me.uTabAudioPlayer.TabHeaderAreaAppearance = Appearance2
        Me.uTabAudioPlayer.TabIndex = 21
        UltraTab21.TabPage = Me.UltraTabPageControl21
        UltraTab21.Text = "Audio Player"
        Me.uTabAudioPlayer.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab21})
        Me.uTabAudioPlayer.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabAudioPlayer.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.uTabAudioPlayer.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage9
        '
        Me.UltraTabSharedControlsPage9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage9.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabSharedControlsPage9.Name = "UltraTabSharedControlsPage9"
        Me.UltraTabSharedControlsPage9.Size = New System.Drawing.Size(509, 94)
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.grpStyle)
        Me.UltraTabPageControl13.Controls.Add(Me.lblCatFont)
        Me.UltraTabPageControl13.Controls.Add(Me.numFont3)
        Me.UltraTabPageControl13.Controls.Add(Me.chkBold3)
        Me.UltraTabPageControl13.Controls.Add(Me.uFont3)
        Me.UltraTabPageControl13.Controls.Add(Me.panelCatSample)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(545, 265)
        '
        'grpStyle
        '
        Me.grpStyle.BackColor = System.Drawing.Color.Transparent
        Me.grpStyle.Controls.Add(Me.rbStyle8)
        Me.grpStyle.Controls.Add(Me.rbStyle7)
        Me.grpStyle.Controls.Add(Me.rbStyle6)
        Me.grpStyle.Controls.Add(Me.rbStyle5)
        Me.grpStyle.Controls.Add(Me.rbStyle4)
        Me.grpStyle.Controls.Add(Me.rbStyle3)
        Me.grpStyle.Controls.Add(Me.rbStyle2)
        Me.grpStyle.Controls.Add(Me.rbStyle1)
        Me.grpStyle.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.grpStyle.Location = New System.Drawing.Point(21, 84)
        Me.grpStyle.Margin = New System.Windows.Forms.Padding(2)
        Me.grpStyle.Name = "grpStyle"
        Me.grpStyle.Padding = New System.Windows.Forms.Padding(2)
        Me.grpStyle.Size = New System.Drawing.Size(324, 43)
        Me.grpStyle.TabIndex = 25
        Me.grpStyle.TabStop = False
        Me.grpStyle.Text = "Category Button Style"
        '
        'rbStyle8
        '
        Me.rbStyle8.AutoSize = True
        Me.rbStyle8.Location = New System.Drawing.Point(261, 18)
        Me.rbStyle8.Margin = New System.Windows.Forms.Padding(2)
        Me.rbStyle8.Name = "rbStyle8"
        Me.rbStyle8.Size = New System.Drawing.Size(31, 17)
        Me.rbStyle8.TabIndex = 7
        Me.rbStyle8.Tag = "8"
        Me.rbStyle8.Text = "8"
        Me.rbStyle8.UseVisualStyleBackColor = True
        '
        'rbStyle7
        '
        Me.rbStyle7.AutoSize = True
        Me.rbStyle7.Location = New System.Drawing.Point(225, 18)
        Me.rbStyle7.Margin = New System.Windows.Forms.Padding(2)
        Me.rbStyle7.Name = "rbStyle7"
        Me.rbStyle7.Size = New System.Drawing.Size(31, 17)
        Me.rbStyle7.TabIndex = 6
        Me.rbStyle7.Tag = "7"
        Me.rbStyle7.Text = "7"
        Me.rbStyle7.UseVisualStyleBackColor = True
        '
        'rbStyle6
        '
        Me.rbStyle6.AutoSize = True
        Me.rbStyle6.Location = New System.Drawing.Point(189, 18)
        Me.rbStyle6.Margin = New System.Windows.Forms.Padding(2)
        Me.rbStyle6.Name = "rbStyle6"
        Me.rbStyle6.Size = New System.Drawing.Size(31, 17)
        Me.rbStyle6.TabIndex = 5
        Me.rbStyle6.Tag = "6"
        Me.rbStyle6.Text = "6"
        Me.rbStyle6.UseVisualStyleBackColor = True
        '
        'rbStyle5
        '
        Me.rbStyle5.AutoSize = True
        Me.rbStyle5.Location = New System.Drawing.Point(153, 18)
        Me.rbStyle5.Margin = New System.Windows.Forms.Padding(2)
        Me.rbStyle5.Name = "rbStyle5"
        Me.rbStyle5.Size = New System.Drawing.Size(31, 17)
        Me.rbStyle5.TabIndex = 4
        Me.rbStyle5.Tag = "5"
        Me.rbStyle5.Text = "5"
        Me.rbStyle5.UseVisualStyleBackColor = True
        '
        'rbStyle4
        '
        Me.rbStyle4.AutoSize = True
        Me.rbStyle4.Location = New System.Drawing.Point(117, 18)
        Me.rbStyle4.Margin = New System.Windows.Forms.Padding(2)
        Me.rbStyle4.Name = "rbStyle4"
        Me.rbStyle4.Size = New System.Drawing.Size(31, 17)
        Me.rbStyle4.TabIndex = 3
        Me.rbStyle4.Tag = "4"
        Me.rbStyle4.Text = "4"
        Me.rbStyle4.UseVisualStyleBackColor = True
        '
        'rbStyle3
        '
        Me.rbStyle3.AutoSize = True
        Me.rbStyle3.Location = New System.Drawing.Point(82, 18)
        Me.rbStyle3.Margin = New System.Windows.Forms.Padding(2)
        Me.rbStyle3.Name = "rbStyle3"
        Me.rbStyle3.Size = New System.Drawing.Size(31, 17)
        Me.rbStyle3.TabIndex = 2
        Me.rbStyle3.Tag = "3"
        Me.rbStyle3.Text = "3"
        Me.rbStyle3.UseVisualStyleBackColor = True
        '
        'rbStyle2
        '
        Me.rbStyle2.AutoSize = True
        Me.rbStyle2.Location = New System.Drawing.Point(45, 18)
        Me.rbStyle2.Margin = New System.Windows.Forms.Padding(2)
        Me.rbStyle2.Name = "rbStyle2"
        Me.rbStyle2.Size = New System.Drawing.Size(31, 17)
        Me.rbStyle2.TabIndex = 1
        Me.rbStyle2.Tag = "2"
        Me.rbStyle2.Text = "2"
        Me.rbStyle2.UseVisualStyleBackColor = True
        '
        'rbStyle1
        '
        Me.rbStyle1.AutoSize = True
        Me.rbStyle1.Checked = True
        Me.rbStyle1.Location = New System.Drawing.Point(9, 18)
        Me.rbStyle1.Margin = New System.Windows.Forms.Padding(2)
        Me.rbStyle1.Name = "rbStyle1"
        Me.rbStyle1.Size = New System.Drawing.Size(31, 17)
        Me.rbStyle1.TabIndex = 0
        Me.rbStyle1.TabStop = True
        Me.rbStyle1.Tag = "1"
        Me.rbStyle1.Text = "1"
        Me.rbStyle1.UseVisualStyleBackColor = True
        '
        'lblCatFont
        '
        Me.lblCatFont.BackColor = System.Drawing.Color.Transparent
        Me.lblCatFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCatFont.Location = New System.Drawing.Point(19, 18)
        Me.lblCatFont.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCatFont.Name = "lblCatFont"
        Me.lblCatFont.Size = New System.Drawing.Size(327, 17)
        Me.lblCatFont.TabIndex = 24
        Me.lblCatFont.Text = "Category Font:"
        '
        'numFont3
        '
        Me.numFont3.Location = New System.Drawing.Point(218, 40)
        Me.numFont3.Margin = New System.Windows.Forms.Padding(2)
        Me.numFont3.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numFont3.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numFont3.Name = "numFont3"
        Me.numFont3.Size = New System.Drawing.Size(58, 20)
        Me.numFont3.TabIndex = 23
        Me.numFont3.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'chkBold3
        '
        Me.chkBold3.AutoSize = True
        Me.chkBold3.BackColor = System.Drawing.Color.Transparent
        Me.chkBold3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkBold3.Location = New System.Drawing.Point(282, 41)
        Me.chkBold3.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBold3.Name = "chkBold3"
        Me.chkBold3.Size = New System.Drawing.Size(46, 17)
        Me.chkBold3.TabIndex = 22
        Me.chkBold3.Text = "Bold"
        Me.chkBold3.UseVisualStyleBackColor = False
        '
        'uFont3
        '
        Me.uFont3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont3.LimitToList = True
        Me.uFont3.Location = New System.Drawing.Point(30, 40)
        Me.uFont3.Margin = New System.Windows.Forms.Padding(2)
        Me.uFont3.Name = "uFont3"
        Me.uFont3.ShowFontTypeIndicator = False
        Me.uFont3.Size = New System.Drawing.Size(182, 21)
        Me.uFont3.TabIndex = 21
        Me.uFont3.Text = "Font1"
        '
        'panelCatSample
        '
        Me.panelCatSample.BackColor = System.Drawing.Color.LightSteelBlue
        Me.panelCatSample.Controls.Add(Me.chkCatS4)
        Me.panelCatSample.Controls.Add(Me.chkCatS3)
        Me.panelCatSample.Controls.Add(Me.chkCatS2)
        Me.panelCatSample.Controls.Add(Me.chkCatS1)
        Me.panelCatSample.Location = New System.Drawing.Point(370, 92)
        Me.panelCatSample.Margin = New System.Windows.Forms.Padding(2)
        Me.panelCatSample.Name = "panelCatSample"
        Me.panelCatSample.Size = New System.Drawing.Size(201, 40)
        Me.panelCatSample.TabIndex = 20
        '
        'chkCatS4
        '
        Appearance3.BackColor = System.Drawing.Color.Silver
        Appearance3.BackColor2 = System.Drawing.Color.White
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.chkCatS4.Appearance = Appearance3
        Me.chkCatS4.BackColor = System.Drawing.Color.Silver
        Me.chkCatS4.BackColorInternal = System.Drawing.Color.Silver
        Me.chkCatS4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007Button
        Appearance27.BackColor = System.Drawing.Color.LightBlue
        Appearance27.BorderColor = System.Drawing.Color.Blue
        Me.chkCatS4.CheckedAppearance = Appearance27
        Me.chkCatS4.Location = New System.Drawing.Point(101, 22)
        Me.chkCatS4.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCatS4.Name = "chkCatS4"
        Me.chkCatS4.Size = New System.Drawing.Size(98, 17)
        Me.chkCatS4.Style = Infragistics.Win.EditCheckStyle.RadioButton
        Me.chkCatS4.TabIndex = 6
        Me.chkCatS4.TabStop = False
        Me.chkCatS4.Text = "Sample 4"
        Me.chkCatS4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkCatS3
        '
        Appearance24.BackColor = System.Drawing.Color.Silver
        Appearance24.BackColor2 = System.Drawing.Color.White
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.chkCatS3.Appearance = Appearance24
        Me.chkCatS3.BackColor = System.Drawing.Color.Silver
        Me.chkCatS3.BackColorInternal = System.Drawing.Color.Silver
        Me.chkCatS3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007Button
        Me.chkCatS3.Checked = True
        Appearance25.BackColor = System.Drawing.Color.LightBlue
        Appearance25.BorderColor = System.Drawing.Color.Blue
        Me.chkCatS3.CheckedAppearance = Appearance25
        Me.chkCatS3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCatS3.Location = New System.Drawing.Point(2, 22)
        Me.chkCatS3.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCatS3.Name = "chkCatS3"
        Me.chkCatS3.Size = New System.Drawing.Size(98, 17)
        Me.chkCatS3.Style = Infragistics.Win.EditCheckStyle.RadioButton
        Me.chkCatS3.TabIndex = 5
        Me.chkCatS3.TabStop = False
        Me.chkCatS3.Text = "Sample 3"
        Me.chkCatS3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkCatS2
        '
        Appearance26.BackColor = System.Drawing.Color.Silver
        Appearance26.BackColor2 = System.Drawing.Color.White
        Appearance26.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.chkCatS2.Appearance = Appearance26
        Me.chkCatS2.BackColor = System.Drawing.Color.Silver
        Me.chkCatS2.BackColorInternal = System.Drawing.Color.Silver
        Me.chkCatS2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007Button
        Me.chkCatS2.Checked = True
        Appearance4.BackColor = System.Drawing.Color.LightBlue
        Appearance4.BorderColor = System.Drawing.Color.Blue
        Me.chkCatS2.CheckedAppearance = Appearance4
        Me.chkCatS2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCatS2.Location = New System.Drawing.Point(101, 2)
        Me.chkCatS2.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCatS2.Name = "chkCatS2"
        Me.chkCatS2.Size = New System.Drawing.Size(98, 17)
        Me.chkCatS2.Style = Infragistics.Win.EditCheckStyle.RadioButton
        Me.chkCatS2.TabIndex = 4
        Me.chkCatS2.TabStop = False
        Me.chkCatS2.Text = "Sample 2"
        Me.chkCatS2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkCatS1
        '
        Appearance5.BackColor = System.Drawing.Color.Silver
        Appearance5.BackColor2 = System.Drawing.Color.White
        Appearance5.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.chkCatS1.Appearance = Appearance5
        Me.chkCatS1.BackColor = System.Drawing.Color.Silver
        Me.chkCatS1.BackColorInternal = System.Drawing.Color.Silver
        Me.chkCatS1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007Button
        Appearance28.BackColor = System.Drawing.Color.LightBlue
        Appearance28.BorderColor = System.Drawing.Color.Blue
        Me.chkCatS1.CheckedAppearance = Appearance28
        Me.chkCatS1.Location = New System.Drawing.Point(2, 2)
        Me.chkCatS1.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCatS1.Name = "chkCatS1"
        Me.chkCatS1.Size = New System.Drawing.Size(98, 17)
        Me.chkCatS1.Style = Infragistics.Win.EditCheckStyle.RadioButton
        Me.chkCatS1.TabIndex = 3
        Me.chkCatS1.TabStop = False
        Me.chkCatS1.Text = "Sample 1"
        Me.chkCatS1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.lblPropHeading)
        Me.UltraTabPageControl9.Controls.Add(Me.numFont5)
        Me.UltraTabPageControl9.Controls.Add(Me.uFont5)
        Me.UltraTabPageControl9.Controls.Add(Me.ugBox1)
        Me.UltraTabPageControl9.Controls.Add(Me.lblPropertiesFont)
        Me.UltraTabPageControl9.Controls.Add(Me.numFont4)
        Me.UltraTabPageControl9.Controls.Add(Me.chkBold4)
        Me.UltraTabPageControl9.Controls.Add(Me.uFont4)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(545, 265)
        '
        'lblPropHeading
        '
        Me.lblPropHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblPropHeading.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblPropHeading.Location = New System.Drawing.Point(19, 18)
        Me.lblPropHeading.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPropHeading.Name = "lblPropHeading"
        Me.lblPropHeading.Size = New System.Drawing.Size(327, 18)
        Me.lblPropHeading.TabIndex = 15
        Me.lblPropHeading.Text = "Details Title Font:"
        '
        'numFont5
        '
        Me.numFont5.Location = New System.Drawing.Point(218, 40)
        Me.numFont5.Margin = New System.Windows.Forms.Padding(2)
        Me.numFont5.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numFont5.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numFont5.Name = "numFont5"
        Me.numFont5.Size = New System.Drawing.Size(58, 20)
        Me.numFont5.TabIndex = 14
        Me.numFont5.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'uFont5
        '
        Me.uFont5.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont5.LimitToList = True
        Me.uFont5.Location = New System.Drawing.Point(30, 40)
        Me.uFont5.Margin = New System.Windows.Forms.Padding(2)
        Me.uFont5.Name = "uFont5"
        Me.uFont5.ShowFontTypeIndicator = False
        Me.uFont5.Size = New System.Drawing.Size(182, 21)
        Me.uFont5.TabIndex = 13
        Me.uFont5.Text = "Font1"
        '
        'ugBox1
        '
        Me.ugBox1.Controls.Add(Me.UltraExpandableGroupBoxPanel1)
        Me.ugBox1.ExpandedSize = New System.Drawing.Size(219, 191)
        Me.ugBox1.HeaderClickAction = Infragistics.Win.Misc.GroupBoxHeaderClickAction.ToggleExpansion
        Me.ugBox1.Location = New System.Drawing.Point(350, 40)
        Me.ugBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.ugBox1.Name = "ugBox1"
        Me.ugBox1.ShowFocus = False
        Me.ugBox1.Size = New System.Drawing.Size(219, 191)
        Me.ugBox1.TabIndex = 12
        Me.ugBox1.TabStop = False
        Me.ugBox1.Text = "Track Details"
        Me.ugBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007Zune
        '
        'UltraExpandableGroupBoxPanel1
        '
        Me.UltraExpandableGroupBoxPanel1.Controls.Add(Me.IGridFields)
        Me.UltraExpandableGroupBoxPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraExpandableGroupBoxPanel1.Location = New System.Drawing.Point(2, 20)
        Me.UltraExpandableGroupBoxPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraExpandableGroupBoxPanel1.Name = "UltraExpandableGroupBoxPanel1"
        Me.UltraExpandableGroupBoxPanel1.Size = New System.Drawing.Size(215, 169)
        Me.UltraExpandableGroupBoxPanel1.TabIndex = 0
        '
        'IGridFields
        '
        Me.IGridFields.BorderStyle = TenTec.Windows.iGridLib.iGBorderStyle.Sunken
        Me.IGridFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IGridFields.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IGridFields.Header.Height = 19
        Me.IGridFields.Location = New System.Drawing.Point(0, 0)
        Me.IGridFields.Name = "IGridFields"
        Me.IGridFields.Size = New System.Drawing.Size(215, 169)
        Me.IGridFields.TabIndex = 1
        Me.IGridFields.TreeCol = Nothing
        Me.IGridFields.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'lblPropertiesFont
        '
        Me.lblPropertiesFont.BackColor = System.Drawing.Color.Transparent
        Me.lblPropertiesFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblPropertiesFont.Location = New System.Drawing.Point(19, 85)
        Me.lblPropertiesFont.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPropertiesFont.Name = "lblPropertiesFont"
        Me.lblPropertiesFont.Size = New System.Drawing.Size(327, 18)
        Me.lblPropertiesFont.TabIndex = 11
        Me.lblPropertiesFont.Text = "Details Font:"
        '
        'numFont4
        '
        Me.numFont4.Location = New System.Drawing.Point(218, 106)
        Me.numFont4.Margin = New System.Windows.Forms.Padding(2)
        Me.numFont4.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numFont4.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numFont4.Name = "numFont4"
        Me.numFont4.Size = New System.Drawing.Size(58, 20)
        Me.numFont4.TabIndex = 10
        Me.numFont4.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'chkBold4
        '
        Me.chkBold4.AutoSize = True
        Me.chkBold4.BackColor = System.Drawing.Color.Transparent
        Me.chkBold4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkBold4.Location = New System.Drawing.Point(282, 108)
        Me.chkBold4.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBold4.Name = "chkBold4"
        Me.chkBold4.Size = New System.Drawing.Size(46, 17)
        Me.chkBold4.TabIndex = 9
        Me.chkBold4.Text = "Bold"
        Me.chkBold4.UseVisualStyleBackColor = False
        '
        'uFont4
        '
        Me.uFont4.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont4.LimitToList = True
        Me.uFont4.Location = New System.Drawing.Point(30, 106)
        Me.uFont4.Margin = New System.Windows.Forms.Padding(2)
        Me.uFont4.Name = "uFont4"
        Me.uFont4.ShowFontTypeIndicator = False
        Me.uFont4.Size = New System.Drawing.Size(182, 21)
        Me.uFont4.TabIndex = 8
        Me.uFont4.Text = "Font1"
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(545, 265)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(700, 375)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(700, 375)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(700, 375)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(700, 375)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(700, 375)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(700, 375)
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(710, 401)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 33)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(640, 401)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(65, 33)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "OK"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'tmrClock
        '
        Me.tmrClock.Interval = 1000
        '
        'iGridPrefs
        '
        Me.iGridPrefs.Appearance = TenTec.Windows.iGridLib.iGControlPaintAppearance.Office2007
        Me.iGridPrefs.BorderStyle = TenTec.Windows.iGridLib.iGBorderStyle.Flat3D
        Me.iGridPrefs.FocusRect = False
        Me.iGridPrefs.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.iGridPrefs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.iGridPrefs.Header.Height = 26
        Me.iGridPrefs.ImageList = Me.ImageList32
        Me.iGridPrefs.Location = New System.Drawing.Point(12, 12)
        Me.iGridPrefs.Name = "iGridPrefs"
        Me.iGridPrefs.SelRowsBackColor = System.Drawing.SystemColors.Highlight
        Me.iGridPrefs.SelRowsBackColorNoFocus = System.Drawing.SystemColors.Highlight
        Me.iGridPrefs.SelRowsForeColor = System.Drawing.SystemColors.WindowText
        Me.iGridPrefs.SelRowsForeColorNoFocus = System.Drawing.SystemColors.WindowText
        Me.iGridPrefs.Size = New System.Drawing.Size(167, 378)
        Me.iGridPrefs.TabIndex = 0
        Me.iGridPrefs.TreeCol = Nothing
        Me.iGridPrefs.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'ImageList32
        '
        Me.ImageList32.ImageStream = CType(resources.GetObject("ImageList32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList32.Images.SetKeyName(0, "Display")
        Me.ImageList32.Images.SetKeyName(1, "Fonts")
        Me.ImageList32.Images.SetKeyName(2, "Red Marks")
        Me.ImageList32.Images.SetKeyName(3, "Date Display")
        Me.ImageList32.Images.SetKeyName(4, "Audio Output")
        Me.ImageList32.Images.SetKeyName(5, "id3 Rules")
        Me.ImageList32.Images.SetKeyName(6, "Audio Editor")
        Me.ImageList32.Images.SetKeyName(7, "Advanced")
        Me.ImageList32.Images.SetKeyName(8, "file_info.png")
        Me.ImageList32.Images.SetKeyName(9, "file_play.png")
        Me.ImageList32.Images.SetKeyName(10, "dictionary.png")
        '
        'pnlDisplay
        '
        Me.pnlDisplay.Controls.Add(Me.uTabDisplay)
        Me.pnlDisplay.Location = New System.Drawing.Point(760, 129)
        Me.pnlDisplay.Name = "pnlDisplay"
        Me.pnlDisplay.Size = New System.Drawing.Size(125, 103)
        Me.pnlDisplay.TabIndex = 8
        '
        'uTabDisplay
        '
        Appearance6.BackColor = System.Drawing.Color.Silver
        Appearance6.BackColor2 = System.Drawing.Color.White
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.uTabDisplay.Appearance = Appearance6
        Me.uTabDisplay.Controls.Add(Me.UltraTabSharedControlsPage4)
        Me.uTabDisplay.Controls.Add(Me.UltraTabPageControl17)
        Me.uTabDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uTabDisplay.Location = New System.Drawing.Point(0, 0)
        Me.uTabDisplay.Margin = New System.Windows.Forms.Padding(2)
        Me.uTabDisplay.Name = "uTabDisplay"
        Me.uTabDisplay.SharedControlsPage = Me.UltraTabSharedControlsPage4
        Me.uTabDisplay.Size = New System.Drawing.Size(125, 103)
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Me.uTabDisplay.TabHeaderAreaAppearance = Appearance16
        Me.uTabDisplay.TabIndex = 18
        UltraTab9.TabPage = Me.UltraTabPageControl17
        UltraTab9.Text = "Display"
        Me.uTabDisplay.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab9})
        Me.uTabDisplay.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabDisplay.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.uTabDisplay.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage4
        '
        Me.UltraTabSharedControlsPage4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage4.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabSharedControlsPage4.Name = "UltraTabSharedControlsPage4"
        Me.UltraTabSharedControlsPage4.Size = New System.Drawing.Size(121, 80)
        '
        'pnlFonts
        '
        Me.pnlFonts.Controls.Add(Me.uTabFonts)
        Me.pnlFonts.Location = New System.Drawing.Point(230, 422)
        Me.pnlFonts.Name = "pnlFonts"
        Me.pnlFonts.Size = New System.Drawing.Size(103, 64)
        Me.pnlFonts.TabIndex = 9
        '
        'uTabFonts
        '
        Appearance35.BackColor = System.Drawing.Color.Silver
        Appearance35.BackColor2 = System.Drawing.Color.White
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.uTabFonts.Appearance = Appearance35
        Me.uTabFonts.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.uTabFonts.Controls.Add(Me.UltraTabPageControl1)
        Me.uTabFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uTabFonts.Location = New System.Drawing.Point(0, 0)
        Me.uTabFonts.Margin = New System.Windows.Forms.Padding(2)
        Me.uTabFonts.Name = "uTabFonts"
        Me.uTabFonts.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.uTabFonts.Size = New System.Drawing.Size(103, 64)
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Me.uTabFonts.TabHeaderAreaAppearance = Appearance10
        Me.uTabFonts.TabIndex = 5
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Library Fonts"
        Me.uTabFonts.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        Me.uTabFonts.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabFonts.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.uTabFonts.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabFonts.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(99, 41)
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(590, 295)
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(590, 295)
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(590, 295)
        '
        'pnlAudioEditor
        '
        Me.pnlAudioEditor.Controls.Add(Me.uTabAudioEditor)
        Me.pnlAudioEditor.Location = New System.Drawing.Point(744, 268)
        Me.pnlAudioEditor.Name = "pnlAudioEditor"
        Me.pnlAudioEditor.Size = New System.Drawing.Size(117, 42)
        Me.pnlAudioEditor.TabIndex = 11
        '
        'uTabAudioEditor
        '
        Appearance17.BackColor = System.Drawing.Color.Silver
        Appearance17.BackColor2 = System.Drawing.Color.White
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.uTabAudioEditor.Appearance = Appearance17
        Me.uTabAudioEditor.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.uTabAudioEditor.Controls.Add(Me.UltraTabPageControl16)
        Me.uTabAudioEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uTabAudioEditor.Location = New System.Drawing.Point(0, 0)
        Me.uTabAudioEditor.Margin = New System.Windows.Forms.Padding(2)
        Me.uTabAudioEditor.Name = "uTabAudioEditor"
        Me.uTabAudioEditor.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.uTabAudioEditor.Size = New System.Drawing.Size(117, 42)
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Me.uTabAudioEditor.TabHeaderAreaAppearance = Appearance18
        Me.uTabAudioEditor.TabIndex = 17
        UltraTab7.TabPage = Me.UltraTabPageControl16
        UltraTab7.Text = "Audio Editor"
        Me.uTabAudioEditor.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab7})
        Me.uTabAudioEditor.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabAudioEditor.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.uTabAudioEditor.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(113, 19)
        '
        'UltraTabControl1
        '
        Appearance36.BackColor = System.Drawing.Color.Silver
        Appearance36.BackColor2 = System.Drawing.Color.White
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.UltraTabControl1.Appearance = Appearance36
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage5
        Me.UltraTabControl1.Size = New System.Drawing.Size(200, 100)
        Me.UltraTabControl1.TabIndex = 0
        '
        'UltraTabSharedControlsPage5
        '
        Me.UltraTabSharedControlsPage5.Location = New System.Drawing.Point(1, 20)
        Me.UltraTabSharedControlsPage5.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabSharedControlsPage5.Name = "UltraTabSharedControlsPage5"
        Me.UltraTabSharedControlsPage5.Size = New System.Drawing.Size(196, 77)
        '
        'pnlBlank
        '
        Me.pnlBlank.Controls.Add(Me.uTabBlank)
        Me.pnlBlank.Location = New System.Drawing.Point(190, 12)
        Me.pnlBlank.Name = "pnlBlank"
        Me.pnlBlank.Size = New System.Drawing.Size(585, 43)
        Me.pnlBlank.TabIndex = 13
        '
        'uTabBlank
        '
        Appearance37.BackColor = System.Drawing.Color.Silver
        Appearance37.BackColor2 = System.Drawing.Color.White
        Appearance37.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.uTabBlank.Appearance = Appearance37
        Me.uTabBlank.Controls.Add(Me.UltraTabSharedControlsPage7)
        Me.uTabBlank.Controls.Add(Me.UltraTabPageControl19)
        Me.uTabBlank.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uTabBlank.Location = New System.Drawing.Point(0, 0)
        Me.uTabBlank.Margin = New System.Windows.Forms.Padding(2)
        Me.uTabBlank.Name = "uTabBlank"
        Me.uTabBlank.SharedControlsPage = Me.UltraTabSharedControlsPage7
        Me.uTabBlank.Size = New System.Drawing.Size(585, 43)
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Me.uTabBlank.TabHeaderAreaAppearance = Appearance21
        Me.uTabBlank.TabIndex = 20
        UltraTab2.TabPage = Me.UltraTabPageControl19
        UltraTab2.Text = "Blank"
        Me.uTabBlank.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2})
        Me.uTabBlank.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabBlank.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.uTabBlank.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage7
        '
        Me.UltraTabSharedControlsPage7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage7.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabSharedControlsPage7.Name = "UltraTabSharedControlsPage7"
        Me.UltraTabSharedControlsPage7.Size = New System.Drawing.Size(581, 20)
        '
        'pnlAdvanced
        '
        Me.pnlAdvanced.Controls.Add(Me.uTabAdvanced)
        Me.pnlAdvanced.Location = New System.Drawing.Point(190, 80)
        Me.pnlAdvanced.Name = "pnlAdvanced"
        Me.pnlAdvanced.Size = New System.Drawing.Size(202, 130)
        Me.pnlAdvanced.TabIndex = 16
        '
        'uTabAdvanced
        '
        Appearance22.BackColor = System.Drawing.Color.Silver
        Appearance22.BackColor2 = System.Drawing.Color.White
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.uTabAdvanced.Appearance = Appearance22
        Me.uTabAdvanced.Controls.Add(Me.UltraTabSharedControlsPage10)
        Me.uTabAdvanced.Controls.Add(Me.UltraTabPageControl22)
        Me.uTabAdvanced.Controls.Add(Me.UltraTabPageControl15)
        Me.uTabAdvanced.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uTabAdvanced.Location = New System.Drawing.Point(0, 0)
        Me.uTabAdvanced.Margin = New System.Windows.Forms.Padding(2)
        Me.uTabAdvanced.Name = "uTabAdvanced"
        Me.uTabAdvanced.SharedControlsPage = Me.UltraTabSharedControlsPage10
        Me.uTabAdvanced.Size = New System.Drawing.Size(202, 130)
        Appearance39.BackColor = System.Drawing.SystemColors.Control
        Me.uTabAdvanced.TabHeaderAreaAppearance = Appearance39
        Me.uTabAdvanced.TabIndex = 21
        UltraTab3.TabPage = Me.UltraTabPageControl22
        UltraTab3.Text = "Advanced"
        UltraTab4.TabPage = Me.UltraTabPageControl15
        UltraTab4.Text = "Prompts"
        Me.uTabAdvanced.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4})
        Me.uTabAdvanced.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabAdvanced.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.uTabAdvanced.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage10
        '
        Me.UltraTabSharedControlsPage10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage10.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabSharedControlsPage10.Name = "UltraTabSharedControlsPage10"
        Me.UltraTabSharedControlsPage10.Size = New System.Drawing.Size(198, 107)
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
        'pnlAutoComplete
        '
        Me.pnlAutoComplete.Controls.Add(Me.uTabAutoComplete)
        Me.pnlAutoComplete.Location = New System.Drawing.Point(21, 409)
        Me.pnlAutoComplete.Name = "pnlAutoComplete"
        Me.pnlAutoComplete.Size = New System.Drawing.Size(163, 131)
        Me.pnlAutoComplete.TabIndex = 17
        '
        'uTabAutoComplete
        '
        Appearance41.BackColor = System.Drawing.Color.Silver
        Appearance41.BackColor2 = System.Drawing.Color.White
        Appearance41.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.uTabAutoComplete.Appearance = Appearance41
        Me.uTabAutoComplete.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.uTabAutoComplete.Controls.Add(Me.UltraTabPageControl14)
        Me.uTabAutoComplete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uTabAutoComplete.Location = New System.Drawing.Point(0, 0)
        Me.uTabAutoComplete.Margin = New System.Windows.Forms.Padding(2)
        Me.uTabAutoComplete.Name = "uTabAutoComplete"
        Me.uTabAutoComplete.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.uTabAutoComplete.Size = New System.Drawing.Size(163, 131)
        Appearance42.BackColor = System.Drawing.SystemColors.Control
        Me.uTabAutoComplete.TabHeaderAreaAppearance = Appearance42
        Me.uTabAutoComplete.TabIndex = 21
        UltraTab6.TabPage = Me.UltraTabPageControl14
        UltraTab6.Text = "AutoComplete"
        Me.uTabAutoComplete.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab6})
        Me.uTabAutoComplete.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabAutoComplete.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.uTabAutoComplete.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Margin = New System.Windows.Forms.Padding(2)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(159, 108)
        '
        'frmPreferences
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(794, 446)
        Me.Controls.Add(Me.pnlAutoComplete)
        Me.Controls.Add(Me.pnlAdvanced)
        Me.Controls.Add(Me.pnlAudioPlayer)
        Me.Controls.Add(Me.pnlBlank)
        Me.Controls.Add(Me.pnlAudioEditor)
        Me.Controls.Add(Me.pnlFonts)
        Me.Controls.Add(Me.pnlDisplay)
        Me.Controls.Add(Me.iGridPrefs)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmPreferences"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " "
        Me.UltraTabPageControl21.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.UltraTabPageControl17.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.UltraColorPicker2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraColorPicker1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSlider.ResumeLayout(False)
        CType(Me.sliderAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFont1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iGridSample, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl16.ResumeLayout(False)
        Me.panelSound.ResumeLayout(False)
        Me.panelSound.PerformLayout()
        Me.UltraTabPageControl19.ResumeLayout(False)
        Me.UltraTabPageControl22.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.UltraTabPageControl15.ResumeLayout(False)
        Me.UltraTabPageControl14.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.pnlAudioPlayer.ResumeLayout(False)
        CType(Me.uTabAudioPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uTabAudioPlayer.ResumeLayout(False)
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.UltraTabPageControl13.PerformLayout()
        Me.grpStyle.ResumeLayout(False)
        Me.grpStyle.PerformLayout()
        CType(Me.numFont3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelCatSample.ResumeLayout(False)
        CType(Me.chkCatS4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatS3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatS2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatS1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        CType(Me.numFont5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugBox1.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        CType(Me.IGridFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFont4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iGridPrefs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDisplay.ResumeLayout(False)
        CType(Me.uTabDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uTabDisplay.ResumeLayout(False)
        Me.pnlFonts.ResumeLayout(False)
        CType(Me.uTabFonts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uTabFonts.ResumeLayout(False)
        Me.pnlAudioEditor.ResumeLayout(False)
        CType(Me.uTabAudioEditor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uTabAudioEditor.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBlank.ResumeLayout(False)
        CType(Me.uTabBlank, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uTabBlank.ResumeLayout(False)
        Me.pnlAdvanced.ResumeLayout(False)
        CType(Me.uTabAdvanced, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uTabAdvanced.ResumeLayout(False)
        Me.pnlAutoComplete.ResumeLayout(False)
        CType(Me.uTabAutoComplete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uTabAutoComplete.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
