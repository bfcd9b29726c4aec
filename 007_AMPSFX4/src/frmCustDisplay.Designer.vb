Partial Class frmCustDisplay
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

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
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustDisplay))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblScreenInfo00 = New System.Windows.Forms.Label()
        Me.lblScreenInfo = New System.Windows.Forms.Label()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.panelSectionSample = New System.Windows.Forms.Panel()
        Me.chkSection3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSection1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSection2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSection0 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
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
        Me.panelBankSample = New System.Windows.Forms.Panel()
        Me.chkBank3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkBank1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkBank2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkBank0 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlTrack0 = New System.Windows.Forms.Panel()
        Me.lblComments0 = New System.Windows.Forms.Label()
        Me.lblTrack0 = New System.Windows.Forms.Label()
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton15 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton3 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton5 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton13 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton7 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton9 = New Infragistics.Win.Misc.UltraButton()
        Me.chkBold5 = New System.Windows.Forms.CheckBox()
        Me.lblPropHeading = New System.Windows.Forms.Label()
        Me.numFont5 = New System.Windows.Forms.NumericUpDown()
        Me.uFont5 = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.lblPropertiesFont = New System.Windows.Forms.Label()
        Me.numFont4 = New System.Windows.Forms.NumericUpDown()
        Me.chkBold4 = New System.Windows.Forms.CheckBox()
        Me.uFont4 = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txtLogoPath = New System.Windows.Forms.TextBox()
        Me.panelDJLogo = New System.Windows.Forms.Panel()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlClock = New System.Windows.Forms.Panel()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.lblClockFont = New System.Windows.Forms.Label()
        Me.numFont6 = New System.Windows.Forms.NumericUpDown()
        Me.chkBold6 = New System.Windows.Forms.CheckBox()
        Me.uFont6 = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblRedManual = New System.Windows.Forms.Label()
        Me.lblRedAutomatic = New System.Windows.Forms.Label()
        Me.rbManualRed = New System.Windows.Forms.RadioButton()
        Me.rbAutoRed = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblCPRegional = New System.Windows.Forms.LinkLabel()
        Me.lblDateOnly = New System.Windows.Forms.Label()
        Me.lblDateTime = New System.Windows.Forms.Label()
        Me.rbDateOnly = New System.Windows.Forms.RadioButton()
        Me.rbDateTime = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpSlider = New System.Windows.Forms.GroupBox()
        Me.sliderAlpha = New System.Windows.Forms.TrackBar()
        Me.lblTabFont = New System.Windows.Forms.Label()
        Me.numFont2 = New System.Windows.Forms.NumericUpDown()
        Me.uFont2 = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.lblLibraryFont = New System.Windows.Forms.Label()
        Me.numFont1 = New System.Windows.Forms.NumericUpDown()
        Me.chkBold1 = New System.Windows.Forms.CheckBox()
        Me.uFont1 = New Infragistics.Win.UltraWinEditors.UltraFontNameEditor()
        Me.iGridSample = New TenTec.Windows.iGridLib.iGrid()
        Me.uTabConfig = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tmrClock = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.UltraTabPageControl10.SuspendLayout()
        Me.UltraTabPageControl13.SuspendLayout()
        Me.panelSectionSample.SuspendLayout()
        Me.grpStyle.SuspendLayout()
        CType(Me.numFont3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelBankSample.SuspendLayout()
        Me.UltraTabPageControl9.SuspendLayout()
        Me.pnlTrack0.SuspendLayout()
        CType(Me.numFont5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFont4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl14.SuspendLayout()
        Me.UltraTabPageControl12.SuspendLayout()
        Me.pnlClock.SuspendLayout()
        CType(Me.numFont6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.UltraTabPageControl11.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.grpSlider.SuspendLayout()
        CType(Me.sliderAlpha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFont2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFont1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uFont1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iGridSample, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uTabConfig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uTabConfig.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.lblScreenInfo00)
        Me.UltraTabPageControl10.Controls.Add(Me.lblScreenInfo)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(2, 23)
        Me.UltraTabPageControl10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(712, 366)
        '
        'lblScreenInfo00
        '
        Me.lblScreenInfo00.BackColor = System.Drawing.Color.Transparent
        Me.lblScreenInfo00.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblScreenInfo00.Location = New System.Drawing.Point(35, 46)
        Me.lblScreenInfo00.Name = "lblScreenInfo00"
        Me.lblScreenInfo00.Size = New System.Drawing.Size(625, 27)
        Me.lblScreenInfo00.TabIndex = 9
        Me.lblScreenInfo00.Text = "1024 x 768"
        '
        'lblScreenInfo
        '
        Me.lblScreenInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblScreenInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblScreenInfo.Location = New System.Drawing.Point(21, 21)
        Me.lblScreenInfo.Name = "lblScreenInfo"
        Me.lblScreenInfo.Size = New System.Drawing.Size(651, 28)
        Me.lblScreenInfo.TabIndex = 8
        Me.lblScreenInfo.Text = "Your Screen Resolution:"
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.panelSectionSample)
        Me.UltraTabPageControl13.Controls.Add(Me.grpStyle)
        Me.UltraTabPageControl13.Controls.Add(Me.lblCatFont)
        Me.UltraTabPageControl13.Controls.Add(Me.numFont3)
        Me.UltraTabPageControl13.Controls.Add(Me.chkBold3)
        Me.UltraTabPageControl13.Controls.Add(Me.uFont3)
        Me.UltraTabPageControl13.Controls.Add(Me.panelBankSample)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-13333, -12308)
        Me.UltraTabPageControl13.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(712, 366)
        '
        'panelSectionSample
        '
        Me.panelSectionSample.BackColor = System.Drawing.Color.Black
        Me.panelSectionSample.Controls.Add(Me.chkSection3)
        Me.panelSectionSample.Controls.Add(Me.chkSection1)
        Me.panelSectionSample.Controls.Add(Me.chkSection2)
        Me.panelSectionSample.Controls.Add(Me.chkSection0)
        Me.panelSectionSample.Location = New System.Drawing.Point(533, 47)
        Me.panelSectionSample.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.panelSectionSample.Name = "panelSectionSample"
        Me.panelSectionSample.Size = New System.Drawing.Size(67, 199)
        Me.panelSectionSample.TabIndex = 26
        '
        'chkSection3
        '
        Appearance3.BackColor = System.Drawing.Color.Silver
        Appearance3.BackColor2 = System.Drawing.Color.White
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance3.TextHAlignAsString = "Center"
        Appearance3.TextVAlignAsString = "Middle"
        Me.chkSection3.Appearance = Appearance3
        Me.chkSection3.BackColor = System.Drawing.Color.Silver
        Me.chkSection3.BackColorInternal = System.Drawing.Color.Silver
        Me.chkSection3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance16.BackColor = System.Drawing.Color.LightBlue
        Appearance16.BorderColor = System.Drawing.Color.Blue
        Me.chkSection3.CheckedAppearance = Appearance16
        Me.chkSection3.Location = New System.Drawing.Point(0, 150)
        Me.chkSection3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkSection3.Name = "chkSection3"
        Me.chkSection3.Size = New System.Drawing.Size(67, 48)
        Me.chkSection3.Style = Infragistics.Win.EditCheckStyle.Switch
        Me.chkSection3.TabIndex = 6
        Me.chkSection3.TabStop = False
        Me.chkSection3.Text = "3"
        Me.chkSection3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkSection1
        '
        Appearance44.BackColor = System.Drawing.Color.Silver
        Appearance44.BackColor2 = System.Drawing.Color.White
        Appearance44.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance44.TextHAlignAsString = "Center"
        Appearance44.TextVAlignAsString = "Middle"
        Me.chkSection1.Appearance = Appearance44
        Me.chkSection1.BackColor = System.Drawing.Color.Silver
        Me.chkSection1.BackColorInternal = System.Drawing.Color.Silver
        Me.chkSection1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.chkSection1.Checked = True
        Appearance47.BackColor = System.Drawing.Color.LightBlue
        Appearance47.BorderColor = System.Drawing.Color.Blue
        Me.chkSection1.CheckedAppearance = Appearance47
        Me.chkSection1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSection1.Location = New System.Drawing.Point(0, 50)
        Me.chkSection1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkSection1.Name = "chkSection1"
        Me.chkSection1.Size = New System.Drawing.Size(67, 48)
        Me.chkSection1.Style = Infragistics.Win.EditCheckStyle.Switch
        Me.chkSection1.TabIndex = 5
        Me.chkSection1.TabStop = False
        Me.chkSection1.Text = "1"
        Me.chkSection1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkSection2
        '
        Appearance45.BackColor = System.Drawing.Color.Silver
        Appearance45.BackColor2 = System.Drawing.Color.White
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.TextHAlignAsString = "Center"
        Appearance45.TextVAlignAsString = "Middle"
        Me.chkSection2.Appearance = Appearance45
        Me.chkSection2.BackColor = System.Drawing.Color.Silver
        Me.chkSection2.BackColorInternal = System.Drawing.Color.Silver
        Me.chkSection2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance46.BackColor = System.Drawing.Color.LightBlue
        Appearance46.BorderColor = System.Drawing.Color.Blue
        Me.chkSection2.CheckedAppearance = Appearance46
        Me.chkSection2.Location = New System.Drawing.Point(0, 100)
        Me.chkSection2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkSection2.Name = "chkSection2"
        Me.chkSection2.Size = New System.Drawing.Size(67, 48)
        Me.chkSection2.Style = Infragistics.Win.EditCheckStyle.Switch
        Me.chkSection2.TabIndex = 4
        Me.chkSection2.TabStop = False
        Me.chkSection2.Text = "2"
        Me.chkSection2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkSection0
        '
        Appearance48.BackColor = System.Drawing.Color.Silver
        Appearance48.BackColor2 = System.Drawing.Color.White
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance48.TextHAlignAsString = "Center"
        Appearance48.TextVAlignAsString = "Middle"
        Me.chkSection0.Appearance = Appearance48
        Me.chkSection0.BackColor = System.Drawing.Color.Silver
        Me.chkSection0.BackColorInternal = System.Drawing.Color.Silver
        Me.chkSection0.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance49.BackColor = System.Drawing.Color.LightBlue
        Appearance49.BorderColor = System.Drawing.Color.Blue
        Me.chkSection0.CheckedAppearance = Appearance49
        Me.chkSection0.Location = New System.Drawing.Point(0, 0)
        Me.chkSection0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkSection0.Name = "chkSection0"
        Me.chkSection0.Size = New System.Drawing.Size(67, 48)
        Me.chkSection0.Style = Infragistics.Win.EditCheckStyle.Switch
        Me.chkSection0.TabIndex = 3
        Me.chkSection0.TabStop = False
        Me.chkSection0.Text = "0"
        Me.chkSection0.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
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
        Me.grpStyle.Location = New System.Drawing.Point(24, 96)
        Me.grpStyle.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpStyle.Name = "grpStyle"
        Me.grpStyle.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpStyle.Size = New System.Drawing.Size(371, 49)
        Me.grpStyle.TabIndex = 25
        Me.grpStyle.TabStop = False
        Me.grpStyle.Text = "Button Style"
        '
        'rbStyle8
        '
        Me.rbStyle8.AutoSize = True
        Me.rbStyle8.Location = New System.Drawing.Point(299, 21)
        Me.rbStyle8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbStyle8.Name = "rbStyle8"
        Me.rbStyle8.Size = New System.Drawing.Size(37, 21)
        Me.rbStyle8.TabIndex = 7
        Me.rbStyle8.Tag = "8"
        Me.rbStyle8.Text = "8"
        Me.rbStyle8.UseVisualStyleBackColor = True
        '
        'rbStyle7
        '
        Me.rbStyle7.AutoSize = True
        Me.rbStyle7.Location = New System.Drawing.Point(257, 21)
        Me.rbStyle7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbStyle7.Name = "rbStyle7"
        Me.rbStyle7.Size = New System.Drawing.Size(37, 21)
        Me.rbStyle7.TabIndex = 6
        Me.rbStyle7.Tag = "7"
        Me.rbStyle7.Text = "7"
        Me.rbStyle7.UseVisualStyleBackColor = True
        '
        'rbStyle6
        '
        Me.rbStyle6.AutoSize = True
        Me.rbStyle6.Location = New System.Drawing.Point(216, 21)
        Me.rbStyle6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbStyle6.Name = "rbStyle6"
        Me.rbStyle6.Size = New System.Drawing.Size(37, 21)
        Me.rbStyle6.TabIndex = 5
        Me.rbStyle6.Tag = "6"
        Me.rbStyle6.Text = "6"
        Me.rbStyle6.UseVisualStyleBackColor = True
        '
        'rbStyle5
        '
        Me.rbStyle5.AutoSize = True
        Me.rbStyle5.Location = New System.Drawing.Point(175, 21)
        Me.rbStyle5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbStyle5.Name = "rbStyle5"
        Me.rbStyle5.Size = New System.Drawing.Size(37, 21)
        Me.rbStyle5.TabIndex = 4
        Me.rbStyle5.Tag = "5"
        Me.rbStyle5.Text = "5"
        Me.rbStyle5.UseVisualStyleBackColor = True
        '
        'rbStyle4
        '
        Me.rbStyle4.AutoSize = True
        Me.rbStyle4.Location = New System.Drawing.Point(133, 21)
        Me.rbStyle4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbStyle4.Name = "rbStyle4"
        Me.rbStyle4.Size = New System.Drawing.Size(37, 21)
        Me.rbStyle4.TabIndex = 3
        Me.rbStyle4.Tag = "4"
        Me.rbStyle4.Text = "4"
        Me.rbStyle4.UseVisualStyleBackColor = True
        '
        'rbStyle3
        '
        Me.rbStyle3.AutoSize = True
        Me.rbStyle3.Location = New System.Drawing.Point(93, 21)
        Me.rbStyle3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbStyle3.Name = "rbStyle3"
        Me.rbStyle3.Size = New System.Drawing.Size(37, 21)
        Me.rbStyle3.TabIndex = 2
        Me.rbStyle3.Tag = "3"
        Me.rbStyle3.Text = "3"
        Me.rbStyle3.UseVisualStyleBackColor = True
        '
        'rbStyle2
        '
        Me.rbStyle2.AutoSize = True
        Me.rbStyle2.Location = New System.Drawing.Point(52, 21)
        Me.rbStyle2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbStyle2.Name = "rbStyle2"
        Me.rbStyle2.Size = New System.Drawing.Size(37, 21)
        Me.rbStyle2.TabIndex = 1
        Me.rbStyle2.Tag = "2"
        Me.rbStyle2.Text = "2"
        Me.rbStyle2.UseVisualStyleBackColor = True
        '
        'rbStyle1
        '
        Me.rbStyle1.AutoSize = True
        Me.rbStyle1.Checked = True
        Me.rbStyle1.Location = New System.Drawing.Point(11, 21)
        Me.rbStyle1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbStyle1.Name = "rbStyle1"
        Me.rbStyle1.Size = New System.Drawing.Size(37, 21)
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
        Me.lblCatFont.Location = New System.Drawing.Point(21, 21)
        Me.lblCatFont.Name = "lblCatFont"
        Me.lblCatFont.Size = New System.Drawing.Size(373, 20)
        Me.lblCatFont.TabIndex = 24
        Me.lblCatFont.Text = "Bank Selection Font:"
        '
        'numFont3
        '
        Me.numFont3.Location = New System.Drawing.Point(249, 46)
        Me.numFont3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.numFont3.Maximum = New Decimal(New Integer() {18, 0, 0, 0})
        Me.numFont3.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numFont3.Name = "numFont3"
        Me.numFont3.Size = New System.Drawing.Size(67, 22)
        Me.numFont3.TabIndex = 23
        Me.numFont3.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'chkBold3
        '
        Me.chkBold3.AutoSize = True
        Me.chkBold3.BackColor = System.Drawing.Color.Transparent
        Me.chkBold3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkBold3.Location = New System.Drawing.Point(323, 47)
        Me.chkBold3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBold3.Name = "chkBold3"
        Me.chkBold3.Size = New System.Drawing.Size(56, 21)
        Me.chkBold3.TabIndex = 22
        Me.chkBold3.Text = "Bold"
        Me.chkBold3.UseVisualStyleBackColor = False
        '
        'uFont3
        '
        Me.uFont3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont3.LimitToList = True
        Me.uFont3.Location = New System.Drawing.Point(35, 46)
        Me.uFont3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uFont3.Name = "uFont3"
        Me.uFont3.ShowFontTypeIndicator = False
        Me.uFont3.Size = New System.Drawing.Size(208, 24)
        Me.uFont3.TabIndex = 21
        Me.uFont3.Text = "Font1"
        '
        'panelBankSample
        '
        Me.panelBankSample.BackColor = System.Drawing.Color.Black
        Me.panelBankSample.Controls.Add(Me.chkBank3)
        Me.panelBankSample.Controls.Add(Me.chkBank1)
        Me.panelBankSample.Controls.Add(Me.chkBank2)
        Me.panelBankSample.Controls.Add(Me.chkBank0)
        Me.panelBankSample.Location = New System.Drawing.Point(461, 47)
        Me.panelBankSample.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.panelBankSample.Name = "panelBankSample"
        Me.panelBankSample.Size = New System.Drawing.Size(67, 199)
        Me.panelBankSample.TabIndex = 20
        '
        'chkBank3
        '
        Appearance17.BackColor = System.Drawing.Color.Silver
        Appearance17.BackColor2 = System.Drawing.Color.White
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance17.TextHAlignAsString = "Center"
        Appearance17.TextVAlignAsString = "Middle"
        Me.chkBank3.Appearance = Appearance17
        Me.chkBank3.BackColor = System.Drawing.Color.Silver
        Me.chkBank3.BackColorInternal = System.Drawing.Color.Silver
        Me.chkBank3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance53.BackColor = System.Drawing.Color.LightBlue
        Appearance53.BorderColor = System.Drawing.Color.Blue
        Me.chkBank3.CheckedAppearance = Appearance53
        Me.chkBank3.Location = New System.Drawing.Point(0, 150)
        Me.chkBank3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBank3.Name = "chkBank3"
        Me.chkBank3.Size = New System.Drawing.Size(67, 48)
        Me.chkBank3.Style = Infragistics.Win.EditCheckStyle.Switch
        Me.chkBank3.TabIndex = 6
        Me.chkBank3.TabStop = False
        Me.chkBank3.Text = "3"
        Me.chkBank3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkBank1
        '
        Appearance18.BackColor = System.Drawing.Color.Silver
        Appearance18.BackColor2 = System.Drawing.Color.White
        Appearance18.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance18.TextHAlignAsString = "Center"
        Appearance18.TextVAlignAsString = "Middle"
        Me.chkBank1.Appearance = Appearance18
        Me.chkBank1.BackColor = System.Drawing.Color.Silver
        Me.chkBank1.BackColorInternal = System.Drawing.Color.Silver
        Me.chkBank1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance19.BackColor = System.Drawing.Color.LightBlue
        Appearance19.BorderColor = System.Drawing.Color.Blue
        Me.chkBank1.CheckedAppearance = Appearance19
        Me.chkBank1.Location = New System.Drawing.Point(0, 50)
        Me.chkBank1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBank1.Name = "chkBank1"
        Me.chkBank1.Size = New System.Drawing.Size(67, 48)
        Me.chkBank1.Style = Infragistics.Win.EditCheckStyle.Switch
        Me.chkBank1.TabIndex = 5
        Me.chkBank1.TabStop = False
        Me.chkBank1.Text = "1"
        Me.chkBank1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkBank2
        '
        Appearance57.BackColor = System.Drawing.Color.Silver
        Appearance57.BackColor2 = System.Drawing.Color.White
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.TextHAlignAsString = "Center"
        Appearance57.TextVAlignAsString = "Middle"
        Me.chkBank2.Appearance = Appearance57
        Me.chkBank2.BackColor = System.Drawing.Color.Silver
        Me.chkBank2.BackColorInternal = System.Drawing.Color.Silver
        Me.chkBank2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Appearance59.BackColor = System.Drawing.Color.LightBlue
        Appearance59.BorderColor = System.Drawing.Color.Blue
        Me.chkBank2.CheckedAppearance = Appearance59
        Me.chkBank2.Location = New System.Drawing.Point(0, 100)
        Me.chkBank2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBank2.Name = "chkBank2"
        Me.chkBank2.Size = New System.Drawing.Size(67, 48)
        Me.chkBank2.Style = Infragistics.Win.EditCheckStyle.Switch
        Me.chkBank2.TabIndex = 4
        Me.chkBank2.TabStop = False
        Me.chkBank2.Text = "2"
        Me.chkBank2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'chkBank0
        '
        Appearance50.BackColor = System.Drawing.Color.Silver
        Appearance50.BackColor2 = System.Drawing.Color.White
        Appearance50.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance50.TextHAlignAsString = "Center"
        Appearance50.TextVAlignAsString = "Middle"
        Me.chkBank0.Appearance = Appearance50
        Me.chkBank0.BackColor = System.Drawing.Color.Silver
        Me.chkBank0.BackColorInternal = System.Drawing.Color.Silver
        Me.chkBank0.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.chkBank0.Checked = True
        Appearance52.BackColor = System.Drawing.Color.LightBlue
        Appearance52.BorderColor = System.Drawing.Color.Blue
        Me.chkBank0.CheckedAppearance = Appearance52
        Me.chkBank0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBank0.Location = New System.Drawing.Point(0, 0)
        Me.chkBank0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBank0.Name = "chkBank0"
        Me.chkBank0.Size = New System.Drawing.Size(67, 48)
        Me.chkBank0.Style = Infragistics.Win.EditCheckStyle.Switch
        Me.chkBank0.TabIndex = 3
        Me.chkBank0.TabStop = False
        Me.chkBank0.Text = "0"
        Me.chkBank0.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.pnlTrack0)
        Me.UltraTabPageControl9.Controls.Add(Me.chkBold5)
        Me.UltraTabPageControl9.Controls.Add(Me.lblPropHeading)
        Me.UltraTabPageControl9.Controls.Add(Me.numFont5)
        Me.UltraTabPageControl9.Controls.Add(Me.uFont5)
        Me.UltraTabPageControl9.Controls.Add(Me.lblPropertiesFont)
        Me.UltraTabPageControl9.Controls.Add(Me.numFont4)
        Me.UltraTabPageControl9.Controls.Add(Me.chkBold4)
        Me.UltraTabPageControl9.Controls.Add(Me.uFont4)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-13333, -12308)
        Me.UltraTabPageControl9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(712, 366)
        '
        'pnlTrack0
        '
        Me.pnlTrack0.AllowDrop = True
        Me.pnlTrack0.BackColor = System.Drawing.Color.Black
        Me.pnlTrack0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack0.Controls.Add(Me.lblComments0)
        Me.pnlTrack0.Controls.Add(Me.lblTrack0)
        Me.pnlTrack0.Controls.Add(Me.UltraButton1)
        Me.pnlTrack0.Controls.Add(Me.UltraButton15)
        Me.pnlTrack0.Controls.Add(Me.UltraButton3)
        Me.pnlTrack0.Controls.Add(Me.UltraButton5)
        Me.pnlTrack0.Controls.Add(Me.UltraButton13)
        Me.pnlTrack0.Controls.Add(Me.UltraButton7)
        Me.pnlTrack0.Controls.Add(Me.UltraButton9)
        Me.pnlTrack0.Location = New System.Drawing.Point(433, 46)
        Me.pnlTrack0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack0.Name = "pnlTrack0"
        Me.pnlTrack0.Size = New System.Drawing.Size(262, 48)
        Me.pnlTrack0.TabIndex = 46
        Me.pnlTrack0.Tag = "0"
        '
        'lblComments0
        '
        Me.lblComments0.AllowDrop = True
        Me.lblComments0.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments0.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments0.Location = New System.Drawing.Point(3, 25)
        Me.lblComments0.Name = "lblComments0"
        Me.lblComments0.Size = New System.Drawing.Size(239, 18)
        Me.lblComments0.TabIndex = 1
        Me.lblComments0.Tag = "0"
        Me.lblComments0.Text = "track comments"
        '
        'lblTrack0
        '
        Me.lblTrack0.AllowDrop = True
        Me.lblTrack0.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack0.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack0.Location = New System.Drawing.Point(3, 2)
        Me.lblTrack0.Name = "lblTrack0"
        Me.lblTrack0.Size = New System.Drawing.Size(239, 18)
        Me.lblTrack0.TabIndex = 0
        Me.lblTrack0.Tag = "0"
        Me.lblTrack0.Text = "Track Title"
        '
        'UltraButton1
        '
        Me.UltraButton1.AcceptsFocus = False
        Appearance43.BackColor = System.Drawing.Color.Silver
        Appearance43.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance43.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance43.Image = "stop.png"
        Appearance43.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance43.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton1.Appearance = Appearance43
        Me.UltraButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.UltraButton1.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton1.Location = New System.Drawing.Point(0, 58)
        Me.UltraButton1.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton1.Name = "UltraButton1"
        Appearance40.Image = "stop_hot.png"
        Me.UltraButton1.PressedAppearance = Appearance40
        Me.UltraButton1.ShowFocusRect = False
        Me.UltraButton1.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton1.TabIndex = 54
        Me.UltraButton1.TabStop = False
        '
        'UltraButton15
        '
        Me.UltraButton15.AcceptsFocus = False
        Appearance38.BackColor = System.Drawing.Color.Silver
        Appearance38.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance38.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.Image = "stop.png"
        Appearance38.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance38.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton15.Appearance = Appearance38
        Me.UltraButton15.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.UltraButton15.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton15.Location = New System.Drawing.Point(0, 405)
        Me.UltraButton15.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton15.Name = "UltraButton15"
        Appearance42.Image = "stop_hot.png"
        Me.UltraButton15.PressedAppearance = Appearance42
        Me.UltraButton15.ShowFocusRect = False
        Me.UltraButton15.Size = New System.Drawing.Size(263, 62)
        Me.UltraButton15.TabIndex = 82
        Me.UltraButton15.TabStop = False
        '
        'UltraButton3
        '
        Me.UltraButton3.AcceptsFocus = False
        Appearance35.BackColor = System.Drawing.Color.Silver
        Appearance35.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance35.Image = "stop.png"
        Appearance35.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance35.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton3.Appearance = Appearance35
        Me.UltraButton3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.UltraButton3.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton3.Location = New System.Drawing.Point(0, 110)
        Me.UltraButton3.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton3.Name = "UltraButton3"
        Appearance36.Image = "stop_hot.png"
        Me.UltraButton3.PressedAppearance = Appearance36
        Me.UltraButton3.ShowFocusRect = False
        Me.UltraButton3.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton3.TabIndex = 58
        Me.UltraButton3.TabStop = False
        '
        'UltraButton5
        '
        Me.UltraButton5.AcceptsFocus = False
        Appearance34.BackColor = System.Drawing.Color.Silver
        Appearance34.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.Image = "stop.png"
        Appearance34.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance34.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton5.Appearance = Appearance34
        Me.UltraButton5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.UltraButton5.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton5.Location = New System.Drawing.Point(0, 162)
        Me.UltraButton5.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton5.Name = "UltraButton5"
        Appearance28.Image = "stop_hot.png"
        Me.UltraButton5.PressedAppearance = Appearance28
        Me.UltraButton5.ShowFocusRect = False
        Me.UltraButton5.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton5.TabIndex = 62
        Me.UltraButton5.TabStop = False
        '
        'UltraButton13
        '
        Me.UltraButton13.AcceptsFocus = False
        Appearance24.BackColor = System.Drawing.Color.Silver
        Appearance24.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance24.Image = "stop.png"
        Appearance24.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance24.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton13.Appearance = Appearance24
        Me.UltraButton13.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.UltraButton13.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton13.Location = New System.Drawing.Point(0, 213)
        Me.UltraButton13.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton13.Name = "UltraButton13"
        Appearance25.Image = "stop_hot.png"
        Me.UltraButton13.PressedAppearance = Appearance25
        Me.UltraButton13.ShowFocusRect = False
        Me.UltraButton13.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton13.TabIndex = 66
        Me.UltraButton13.TabStop = False
        '
        'UltraButton7
        '
        Me.UltraButton7.AcceptsFocus = False
        Appearance37.BackColor = System.Drawing.Color.Silver
        Appearance37.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance37.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance37.Image = "stop.png"
        Appearance37.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance37.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton7.Appearance = Appearance37
        Me.UltraButton7.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.UltraButton7.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton7.Location = New System.Drawing.Point(0, 369)
        Me.UltraButton7.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton7.Name = "UltraButton7"
        Appearance41.Image = "stop_hot.png"
        Me.UltraButton7.PressedAppearance = Appearance41
        Me.UltraButton7.ShowFocusRect = False
        Me.UltraButton7.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton7.TabIndex = 78
        Me.UltraButton7.TabStop = False
        '
        'UltraButton9
        '
        Me.UltraButton9.AcceptsFocus = False
        Appearance20.BackColor = System.Drawing.Color.Silver
        Appearance20.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance20.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance20.Image = "stop.png"
        Appearance20.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance20.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton9.Appearance = Appearance20
        Me.UltraButton9.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless
        Me.UltraButton9.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton9.Location = New System.Drawing.Point(0, 318)
        Me.UltraButton9.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton9.Name = "UltraButton9"
        Appearance39.Image = "stop_hot.png"
        Me.UltraButton9.PressedAppearance = Appearance39
        Me.UltraButton9.ShowFocusRect = False
        Me.UltraButton9.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton9.TabIndex = 74
        Me.UltraButton9.TabStop = False
        '
        'chkBold5
        '
        Me.chkBold5.AutoSize = True
        Me.chkBold5.BackColor = System.Drawing.Color.Transparent
        Me.chkBold5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkBold5.Location = New System.Drawing.Point(323, 46)
        Me.chkBold5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBold5.Name = "chkBold5"
        Me.chkBold5.Size = New System.Drawing.Size(56, 21)
        Me.chkBold5.TabIndex = 16
        Me.chkBold5.Text = "Bold"
        Me.chkBold5.UseVisualStyleBackColor = False
        '
        'lblPropHeading
        '
        Me.lblPropHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblPropHeading.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblPropHeading.Location = New System.Drawing.Point(21, 21)
        Me.lblPropHeading.Name = "lblPropHeading"
        Me.lblPropHeading.Size = New System.Drawing.Size(373, 21)
        Me.lblPropHeading.TabIndex = 15
        Me.lblPropHeading.Text = "Title Font:"
        '
        'numFont5
        '
        Me.numFont5.Location = New System.Drawing.Point(249, 46)
        Me.numFont5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.numFont5.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.numFont5.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numFont5.Name = "numFont5"
        Me.numFont5.Size = New System.Drawing.Size(67, 22)
        Me.numFont5.TabIndex = 14
        Me.numFont5.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'uFont5
        '
        Me.uFont5.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont5.LimitToList = True
        Me.uFont5.Location = New System.Drawing.Point(35, 46)
        Me.uFont5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uFont5.Name = "uFont5"
        Me.uFont5.ShowFontTypeIndicator = False
        Me.uFont5.Size = New System.Drawing.Size(208, 24)
        Me.uFont5.TabIndex = 13
        Me.uFont5.Text = "Font1"
        '
        'lblPropertiesFont
        '
        Me.lblPropertiesFont.BackColor = System.Drawing.Color.Transparent
        Me.lblPropertiesFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblPropertiesFont.Location = New System.Drawing.Point(21, 96)
        Me.lblPropertiesFont.Name = "lblPropertiesFont"
        Me.lblPropertiesFont.Size = New System.Drawing.Size(373, 21)
        Me.lblPropertiesFont.TabIndex = 11
        Me.lblPropertiesFont.Text = "Comments Font:"
        '
        'numFont4
        '
        Me.numFont4.Location = New System.Drawing.Point(249, 121)
        Me.numFont4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.numFont4.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.numFont4.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numFont4.Name = "numFont4"
        Me.numFont4.Size = New System.Drawing.Size(67, 22)
        Me.numFont4.TabIndex = 10
        Me.numFont4.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'chkBold4
        '
        Me.chkBold4.AutoSize = True
        Me.chkBold4.BackColor = System.Drawing.Color.Transparent
        Me.chkBold4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkBold4.Location = New System.Drawing.Point(323, 122)
        Me.chkBold4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBold4.Name = "chkBold4"
        Me.chkBold4.Size = New System.Drawing.Size(56, 21)
        Me.chkBold4.TabIndex = 9
        Me.chkBold4.Text = "Bold"
        Me.chkBold4.UseVisualStyleBackColor = False
        '
        'uFont4
        '
        Me.uFont4.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont4.LimitToList = True
        Me.uFont4.Location = New System.Drawing.Point(35, 121)
        Me.uFont4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uFont4.Name = "uFont4"
        Me.uFont4.ShowFontTypeIndicator = False
        Me.uFont4.Size = New System.Drawing.Size(208, 24)
        Me.uFont4.TabIndex = 8
        Me.uFont4.Text = "Font1"
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.cmdClear)
        Me.UltraTabPageControl14.Controls.Add(Me.btnBrowse)
        Me.UltraTabPageControl14.Controls.Add(Me.txtLogoPath)
        Me.UltraTabPageControl14.Controls.Add(Me.panelDJLogo)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-13333, -12308)
        Me.UltraTabPageControl14.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(712, 366)
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(152, 129)
        Me.cmdClear.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(100, 28)
        Me.cmdClear.TabIndex = 105
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(44, 129)
        Me.btnBrowse.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(100, 28)
        Me.btnBrowse.TabIndex = 104
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtLogoPath
        '
        Me.txtLogoPath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtLogoPath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystem
        Me.txtLogoPath.Location = New System.Drawing.Point(44, 100)
        Me.txtLogoPath.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtLogoPath.Name = "txtLogoPath"
        Me.txtLogoPath.Size = New System.Drawing.Size(391, 22)
        Me.txtLogoPath.TabIndex = 103
        '
        'panelDJLogo
        '
        Me.panelDJLogo.BackColor = System.Drawing.Color.Black
        Me.panelDJLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelDJLogo.Location = New System.Drawing.Point(455, 100)
        Me.panelDJLogo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.panelDJLogo.Name = "panelDJLogo"
        Me.panelDJLogo.Size = New System.Drawing.Size(241, 150)
        Me.panelDJLogo.TabIndex = 102
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.pnlClock)
        Me.UltraTabPageControl12.Controls.Add(Me.lblClockFont)
        Me.UltraTabPageControl12.Controls.Add(Me.numFont6)
        Me.UltraTabPageControl12.Controls.Add(Me.chkBold6)
        Me.UltraTabPageControl12.Controls.Add(Me.uFont6)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(712, 366)
        '
        'pnlClock
        '
        Me.pnlClock.BackColor = System.Drawing.Color.Black
        Me.pnlClock.BackgroundImage = CType(resources.GetObject("pnlClock.BackgroundImage"), System.Drawing.Image)
        Me.pnlClock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlClock.Controls.Add(Me.lblTime)
        Me.pnlClock.Location = New System.Drawing.Point(483, 105)
        Me.pnlClock.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlClock.Name = "pnlClock"
        Me.pnlClock.Size = New System.Drawing.Size(177, 50)
        Me.pnlClock.TabIndex = 34
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.ForeColor = System.Drawing.Color.Black
        Me.lblTime.Location = New System.Drawing.Point(5, 2)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(165, 32)
        Me.lblTime.TabIndex = 3
        Me.lblTime.Text = "CLOCK"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTime.UseMnemonic = False
        '
        'lblClockFont
        '
        Me.lblClockFont.BackColor = System.Drawing.Color.Transparent
        Me.lblClockFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblClockFont.Location = New System.Drawing.Point(17, 95)
        Me.lblClockFont.Name = "lblClockFont"
        Me.lblClockFont.Size = New System.Drawing.Size(373, 21)
        Me.lblClockFont.TabIndex = 15
        Me.lblClockFont.Text = "Clock Font:"
        '
        'numFont6
        '
        Me.numFont6.Location = New System.Drawing.Point(245, 119)
        Me.numFont6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.numFont6.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.numFont6.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.numFont6.Name = "numFont6"
        Me.numFont6.Size = New System.Drawing.Size(67, 22)
        Me.numFont6.TabIndex = 14
        Me.numFont6.Value = New Decimal(New Integer() {18, 0, 0, 0})
        '
        'chkBold6
        '
        Me.chkBold6.AutoSize = True
        Me.chkBold6.BackColor = System.Drawing.Color.Transparent
        Me.chkBold6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkBold6.Location = New System.Drawing.Point(317, 121)
        Me.chkBold6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBold6.Name = "chkBold6"
        Me.chkBold6.Size = New System.Drawing.Size(56, 21)
        Me.chkBold6.TabIndex = 13
        Me.chkBold6.Text = "Bold"
        Me.chkBold6.UseVisualStyleBackColor = False
        '
        'uFont6
        '
        Me.uFont6.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont6.LimitToList = True
        Me.uFont6.Location = New System.Drawing.Point(31, 119)
        Me.uFont6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uFont6.Name = "uFont6"
        Me.uFont6.ShowFontTypeIndicator = False
        Me.uFont6.Size = New System.Drawing.Size(208, 24)
        Me.uFont6.TabIndex = 12
        Me.uFont6.Text = "Clock Font"
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(712, 366)
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.lblRedManual)
        Me.GroupBox2.Controls.Add(Me.lblRedAutomatic)
        Me.GroupBox2.Controls.Add(Me.rbManualRed)
        Me.GroupBox2.Controls.Add(Me.rbAutoRed)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 25)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox2.Size = New System.Drawing.Size(667, 238)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Behavior of Red Marks"
        '
        'lblRedManual
        '
        Me.lblRedManual.Location = New System.Drawing.Point(23, 149)
        Me.lblRedManual.Name = "lblRedManual"
        Me.lblRedManual.Size = New System.Drawing.Size(624, 49)
        Me.lblRedManual.TabIndex = 8
        Me.lblRedManual.Text = "Tracks will turn red when played, and tracks will stay red until manually cleared." &
    ""
        '
        'lblRedAutomatic
        '
        Me.lblRedAutomatic.Location = New System.Drawing.Point(23, 62)
        Me.lblRedAutomatic.Name = "lblRedAutomatic"
        Me.lblRedAutomatic.Size = New System.Drawing.Size(624, 60)
        Me.lblRedAutomatic.TabIndex = 4
        Me.lblRedAutomatic.Text = "Tracks will turn red when played, and tracks will automatically reset after 24 ho" &
    "urs of non-use."
        '
        'rbManualRed
        '
        Me.rbManualRed.Location = New System.Drawing.Point(27, 126)
        Me.rbManualRed.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbManualRed.Name = "rbManualRed"
        Me.rbManualRed.Size = New System.Drawing.Size(277, 21)
        Me.rbManualRed.TabIndex = 3
        Me.rbManualRed.Text = "Manual Clear"
        Me.rbManualRed.UseVisualStyleBackColor = True
        '
        'rbAutoRed
        '
        Me.rbAutoRed.Checked = True
        Me.rbAutoRed.Location = New System.Drawing.Point(27, 34)
        Me.rbAutoRed.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbAutoRed.Name = "rbAutoRed"
        Me.rbAutoRed.Size = New System.Drawing.Size(277, 25)
        Me.rbAutoRed.TabIndex = 0
        Me.rbAutoRed.TabStop = True
        Me.rbAutoRed.Text = "Automatic Clear"
        Me.rbAutoRed.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(712, 366)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblCPRegional)
        Me.GroupBox1.Controls.Add(Me.lblDateOnly)
        Me.GroupBox1.Controls.Add(Me.lblDateTime)
        Me.GroupBox1.Controls.Add(Me.rbDateOnly)
        Me.GroupBox1.Controls.Add(Me.rbDateTime)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 39)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(644, 165)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Library Date Format"
        '
        'lblCPRegional
        '
        Me.lblCPRegional.AutoSize = True
        Me.lblCPRegional.Location = New System.Drawing.Point(23, 101)
        Me.lblCPRegional.Name = "lblCPRegional"
        Me.lblCPRegional.Size = New System.Drawing.Size(512, 17)
        Me.lblCPRegional.TabIndex = 8
        Me.lblCPRegional.TabStop = True
        Me.lblCPRegional.Text = "Click here to open the control panel and adjust the system regional display rules" &
    ""
        '
        'lblDateOnly
        '
        Me.lblDateOnly.Location = New System.Drawing.Point(325, 64)
        Me.lblDateOnly.Name = "lblDateOnly"
        Me.lblDateOnly.Size = New System.Drawing.Size(299, 23)
        Me.lblDateOnly.TabIndex = 6
        Me.lblDateOnly.Text = "sample"
        '
        'lblDateTime
        '
        Me.lblDateTime.Location = New System.Drawing.Point(325, 39)
        Me.lblDateTime.Name = "lblDateTime"
        Me.lblDateTime.Size = New System.Drawing.Size(299, 23)
        Me.lblDateTime.TabIndex = 4
        Me.lblDateTime.Text = "sample"
        '
        'rbDateOnly
        '
        Me.rbDateOnly.Checked = True
        Me.rbDateOnly.Location = New System.Drawing.Point(27, 62)
        Me.rbDateOnly.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbDateOnly.Name = "rbDateOnly"
        Me.rbDateOnly.Size = New System.Drawing.Size(277, 21)
        Me.rbDateOnly.TabIndex = 1
        Me.rbDateOnly.TabStop = True
        Me.rbDateOnly.Text = "Date Only"
        Me.rbDateOnly.UseVisualStyleBackColor = True
        '
        'rbDateTime
        '
        Me.rbDateTime.Location = New System.Drawing.Point(27, 34)
        Me.rbDateTime.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.rbDateTime.Name = "rbDateTime"
        Me.rbDateTime.Size = New System.Drawing.Size(277, 25)
        Me.rbDateTime.TabIndex = 0
        Me.rbDateTime.Text = "Date and Time"
        Me.rbDateTime.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.grpSlider)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTabFont)
        Me.UltraTabPageControl1.Controls.Add(Me.numFont2)
        Me.UltraTabPageControl1.Controls.Add(Me.uFont2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLibraryFont)
        Me.UltraTabPageControl1.Controls.Add(Me.numFont1)
        Me.UltraTabPageControl1.Controls.Add(Me.chkBold1)
        Me.UltraTabPageControl1.Controls.Add(Me.uFont1)
        Me.UltraTabPageControl1.Controls.Add(Me.iGridSample)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(712, 366)
        '
        'grpSlider
        '
        Me.grpSlider.BackColor = System.Drawing.Color.Transparent
        Me.grpSlider.Controls.Add(Me.sliderAlpha)
        Me.grpSlider.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.grpSlider.Location = New System.Drawing.Point(24, 245)
        Me.grpSlider.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpSlider.Name = "grpSlider"
        Me.grpSlider.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.grpSlider.Size = New System.Drawing.Size(304, 66)
        Me.grpSlider.TabIndex = 19
        Me.grpSlider.TabStop = False
        Me.grpSlider.Text = "Scrollbar Transparency (Alpha):"
        '
        'sliderAlpha
        '
        Me.sliderAlpha.AutoSize = False
        Me.sliderAlpha.LargeChange = 10
        Me.sliderAlpha.Location = New System.Drawing.Point(11, 21)
        Me.sliderAlpha.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.sliderAlpha.Maximum = 100
        Me.sliderAlpha.Name = "sliderAlpha"
        Me.sliderAlpha.Size = New System.Drawing.Size(281, 31)
        Me.sliderAlpha.TabIndex = 19
        Me.sliderAlpha.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblTabFont
        '
        Me.lblTabFont.BackColor = System.Drawing.Color.Transparent
        Me.lblTabFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTabFont.Location = New System.Drawing.Point(21, 21)
        Me.lblTabFont.Name = "lblTabFont"
        Me.lblTabFont.Size = New System.Drawing.Size(373, 21)
        Me.lblTabFont.TabIndex = 11
        Me.lblTabFont.Text = "Library Tabs Font:"
        '
        'numFont2
        '
        Me.numFont2.Location = New System.Drawing.Point(249, 46)
        Me.numFont2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.numFont2.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.numFont2.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.numFont2.Name = "numFont2"
        Me.numFont2.Size = New System.Drawing.Size(67, 22)
        Me.numFont2.TabIndex = 10
        Me.numFont2.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'uFont2
        '
        Me.uFont2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont2.LimitToList = True
        Me.uFont2.Location = New System.Drawing.Point(35, 46)
        Me.uFont2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uFont2.Name = "uFont2"
        Me.uFont2.ShowFontTypeIndicator = False
        Me.uFont2.Size = New System.Drawing.Size(208, 24)
        Me.uFont2.TabIndex = 8
        Me.uFont2.Text = "Font1"
        '
        'lblLibraryFont
        '
        Me.lblLibraryFont.BackColor = System.Drawing.Color.Transparent
        Me.lblLibraryFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblLibraryFont.Location = New System.Drawing.Point(21, 97)
        Me.lblLibraryFont.Name = "lblLibraryFont"
        Me.lblLibraryFont.Size = New System.Drawing.Size(373, 21)
        Me.lblLibraryFont.TabIndex = 6
        Me.lblLibraryFont.Text = "Library Font:"
        '
        'numFont1
        '
        Me.numFont1.Location = New System.Drawing.Point(249, 121)
        Me.numFont1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.numFont1.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.numFont1.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.numFont1.Name = "numFont1"
        Me.numFont1.Size = New System.Drawing.Size(67, 22)
        Me.numFont1.TabIndex = 4
        Me.numFont1.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'chkBold1
        '
        Me.chkBold1.AutoSize = True
        Me.chkBold1.BackColor = System.Drawing.Color.Transparent
        Me.chkBold1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkBold1.Location = New System.Drawing.Point(323, 123)
        Me.chkBold1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkBold1.Name = "chkBold1"
        Me.chkBold1.Size = New System.Drawing.Size(56, 21)
        Me.chkBold1.TabIndex = 3
        Me.chkBold1.Text = "Bold"
        Me.chkBold1.UseVisualStyleBackColor = False
        '
        'uFont1
        '
        Me.uFont1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.uFont1.LimitToList = True
        Me.uFont1.Location = New System.Drawing.Point(35, 121)
        Me.uFont1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uFont1.Name = "uFont1"
        Me.uFont1.ShowFontTypeIndicator = False
        Me.uFont1.Size = New System.Drawing.Size(208, 24)
        Me.uFont1.TabIndex = 1
        Me.uFont1.Text = "Font1"
        '
        'iGridSample
        '
        Me.iGridSample.ForeColor = System.Drawing.SystemColors.WindowText
        Me.iGridSample.Header.Height = 21
        Me.iGridSample.Location = New System.Drawing.Point(400, 46)
        Me.iGridSample.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.iGridSample.Name = "iGridSample"
        Me.iGridSample.Size = New System.Drawing.Size(293, 218)
        Me.iGridSample.TabIndex = 0
        Me.iGridSample.TreeCol = Nothing
        Me.iGridSample.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'uTabConfig
        '
        Appearance1.BackColor = System.Drawing.Color.Silver
        Appearance1.BackColor2 = System.Drawing.Color.White
        Appearance1.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.uTabConfig.Appearance = Appearance1
        Me.uTabConfig.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.uTabConfig.Controls.Add(Me.UltraTabPageControl9)
        Me.uTabConfig.Controls.Add(Me.UltraTabPageControl10)
        Me.uTabConfig.Controls.Add(Me.UltraTabPageControl13)
        Me.uTabConfig.Controls.Add(Me.UltraTabPageControl14)
        Me.uTabConfig.Location = New System.Drawing.Point(12, 11)
        Me.uTabConfig.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.uTabConfig.Name = "uTabConfig"
        Me.uTabConfig.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.uTabConfig.Size = New System.Drawing.Size(716, 391)
        Appearance2.BackColor = System.Drawing.SystemColors.Control
        Me.uTabConfig.TabHeaderAreaAppearance = Appearance2
        Me.uTabConfig.TabIndex = 4
        UltraTab1.TabPage = Me.UltraTabPageControl10
        UltraTab1.Text = "General"
        UltraTab2.TabPage = Me.UltraTabPageControl13
        UltraTab2.Text = "Bank Buttons"
        UltraTab4.TabPage = Me.UltraTabPageControl9
        UltraTab4.Text = "Track Details"
        UltraTab3.TabPage = Me.UltraTabPageControl14
        UltraTab3.Text = "My Logo"
        Me.uTabConfig.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab4, UltraTab3})
        Me.uTabConfig.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabConfig.UseMnemonics = Infragistics.Win.DefaultableBoolean.[False]
        Me.uTabConfig.UseOsThemes = Infragistics.Win.DefaultableBoolean.[True]
        Me.uTabConfig.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2003
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(712, 366)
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
        Me.btnCancel.Location = New System.Drawing.Point(653, 418)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 38)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(572, 418)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 38)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "OK"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'tmrClock
        '
        Me.tmrClock.Interval = 1000
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmCustDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(740, 463)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.uTabConfig)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmCustDisplay"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FX Display Settings"
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.UltraTabPageControl13.PerformLayout()
        Me.panelSectionSample.ResumeLayout(False)
        Me.grpStyle.ResumeLayout(False)
        Me.grpStyle.PerformLayout()
        CType(Me.numFont3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelBankSample.ResumeLayout(False)
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        Me.pnlTrack0.ResumeLayout(False)
        CType(Me.numFont5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFont4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        Me.UltraTabPageControl14.PerformLayout()
        Me.UltraTabPageControl12.ResumeLayout(False)
        Me.UltraTabPageControl12.PerformLayout()
        Me.pnlClock.ResumeLayout(False)
        CType(Me.numFont6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.grpSlider.ResumeLayout(False)
        CType(Me.sliderAlpha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFont2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFont1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uFont1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iGridSample, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uTabConfig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uTabConfig.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl9 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl10 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl11 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkBold1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkBold6 As System.Windows.Forms.CheckBox
    Friend WithEvents grpSlider As System.Windows.Forms.GroupBox
    Friend WithEvents grpStyle As System.Windows.Forms.GroupBox
    Friend WithEvents iGridSample As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents lblCPRegional As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCatFont As System.Windows.Forms.Label
    Friend WithEvents lblClockFont As System.Windows.Forms.Label
    Friend WithEvents lblDateOnly As System.Windows.Forms.Label
    Friend WithEvents lblDateTime As System.Windows.Forms.Label
    Friend WithEvents lblLibraryFont As System.Windows.Forms.Label
    Friend WithEvents lblPropHeading As System.Windows.Forms.Label
    Friend WithEvents lblPropertiesFont As System.Windows.Forms.Label
    Friend WithEvents lblRedAutomatic As System.Windows.Forms.Label
    Friend WithEvents lblRedManual As System.Windows.Forms.Label
    Friend WithEvents lblScreenInfo As System.Windows.Forms.Label
    Friend WithEvents lblTabFont As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents numFont1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numFont2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numFont6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnlClock As System.Windows.Forms.Panel
    Friend WithEvents rbAutoRed As System.Windows.Forms.RadioButton
    Friend WithEvents rbDateOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rbDateTime As System.Windows.Forms.RadioButton
    Friend WithEvents rbManualRed As System.Windows.Forms.RadioButton
    Friend WithEvents sliderAlpha As System.Windows.Forms.TrackBar
    Friend WithEvents uFont6 As Infragistics.Win.UltraWinEditors.UltraFontNameEditor
End Class
