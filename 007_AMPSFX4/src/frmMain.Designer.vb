Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNewLibrary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileLoadLibrary = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileSaveLibrary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditBank = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditTrackEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditTrackDrag = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCustDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCustAudio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCustAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWindowRTL = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageListStop = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList32 = New System.Windows.Forms.ImageList(Me.components)
        Me.panelBank = New System.Windows.Forms.Panel()
        Me.Bank9 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Bank8 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Bank7 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Bank6 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Bank5 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Bank4 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Bank3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Bank2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Bank1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Bank0 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.panelSection = New System.Windows.Forms.Panel()
        Me.Section9 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Section8 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Section7 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Section6 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Section5 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Section4 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Section3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Section2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Section1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Section0 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.pnlTrack0 = New System.Windows.Forms.Panel()
        Me.lblEnds0 = New System.Windows.Forms.Label()
        Me.lblTime0 = New System.Windows.Forms.Label()
        Me.lblComments0 = New System.Windows.Forms.Label()
        Me.lblTrack0 = New System.Windows.Forms.Label()
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton15 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton3 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton5 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton13 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton7 = New Infragistics.Win.Misc.UltraButton()
        Me.UltraButton9 = New Infragistics.Win.Misc.UltraButton()
        Me.pbTrack0 = New System.Windows.Forms.PictureBox()
        Me.pnlAMPSlogo = New System.Windows.Forms.Panel()
        Me.pnlTrack1 = New System.Windows.Forms.Panel()
        Me.lblEnds1 = New System.Windows.Forms.Label()
        Me.lblTime1 = New System.Windows.Forms.Label()
        Me.lblComments1 = New System.Windows.Forms.Label()
        Me.lblTrack1 = New System.Windows.Forms.Label()
        Me.pbTrack1 = New System.Windows.Forms.PictureBox()
        Me.pnlTrack2 = New System.Windows.Forms.Panel()
        Me.lblEnds2 = New System.Windows.Forms.Label()
        Me.lblTime2 = New System.Windows.Forms.Label()
        Me.lblComments2 = New System.Windows.Forms.Label()
        Me.lblTrack2 = New System.Windows.Forms.Label()
        Me.pbTrack2 = New System.Windows.Forms.PictureBox()
        Me.pnlTrack3 = New System.Windows.Forms.Panel()
        Me.lblEnds3 = New System.Windows.Forms.Label()
        Me.lblTime3 = New System.Windows.Forms.Label()
        Me.lblComments3 = New System.Windows.Forms.Label()
        Me.lblTrack3 = New System.Windows.Forms.Label()
        Me.pbTrack3 = New System.Windows.Forms.PictureBox()
        Me.pnlTrack7 = New System.Windows.Forms.Panel()
        Me.lblEnds7 = New System.Windows.Forms.Label()
        Me.lblTime7 = New System.Windows.Forms.Label()
        Me.lblComments7 = New System.Windows.Forms.Label()
        Me.lblTrack7 = New System.Windows.Forms.Label()
        Me.pbTrack7 = New System.Windows.Forms.PictureBox()
        Me.pnlTrack6 = New System.Windows.Forms.Panel()
        Me.lblEnds6 = New System.Windows.Forms.Label()
        Me.lblTime6 = New System.Windows.Forms.Label()
        Me.lblComments6 = New System.Windows.Forms.Label()
        Me.lblTrack6 = New System.Windows.Forms.Label()
        Me.pbTrack6 = New System.Windows.Forms.PictureBox()
        Me.pnlTrack5 = New System.Windows.Forms.Panel()
        Me.lblEnds5 = New System.Windows.Forms.Label()
        Me.lblTime5 = New System.Windows.Forms.Label()
        Me.lblComments5 = New System.Windows.Forms.Label()
        Me.lblTrack5 = New System.Windows.Forms.Label()
        Me.pbTrack5 = New System.Windows.Forms.PictureBox()
        Me.pnlTrack4 = New System.Windows.Forms.Panel()
        Me.lblEnds4 = New System.Windows.Forms.Label()
        Me.lblTime4 = New System.Windows.Forms.Label()
        Me.lblComments4 = New System.Windows.Forms.Label()
        Me.lblTrack4 = New System.Windows.Forms.Label()
        Me.pbTrack4 = New System.Windows.Forms.PictureBox()
        Me.pnlTrack8 = New System.Windows.Forms.Panel()
        Me.lblEnds8 = New System.Windows.Forms.Label()
        Me.lblTime8 = New System.Windows.Forms.Label()
        Me.lblComments8 = New System.Windows.Forms.Label()
        Me.lblTrack8 = New System.Windows.Forms.Label()
        Me.pbTrack8 = New System.Windows.Forms.PictureBox()
        Me.pnlTrack9 = New System.Windows.Forms.Panel()
        Me.lblEnds9 = New System.Windows.Forms.Label()
        Me.lblTime9 = New System.Windows.Forms.Label()
        Me.lblComments9 = New System.Windows.Forms.Label()
        Me.lblTrack9 = New System.Windows.Forms.Label()
        Me.pbTrack9 = New System.Windows.Forms.PictureBox()
        Me.tmrClock = New System.Windows.Forms.Timer(Me.components)
        Me.panelFXlogo = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.iGridFX = New TenTec.Windows.iGridLib.iGrid()
        Me.iGridHistory = New TenTec.Windows.iGridLib.iGrid()
        Me.panelDJLogo = New System.Windows.Forms.Panel()
        Me.panelButtons = New System.Windows.Forms.Panel()
        Me.Button9 = New Infragistics.Win.Misc.UltraButton()
        Me.Button8 = New Infragistics.Win.Misc.UltraButton()
        Me.Button7 = New Infragistics.Win.Misc.UltraButton()
        Me.Button6 = New Infragistics.Win.Misc.UltraButton()
        Me.Button5 = New Infragistics.Win.Misc.UltraButton()
        Me.Button4 = New Infragistics.Win.Misc.UltraButton()
        Me.Button3 = New Infragistics.Win.Misc.UltraButton()
        Me.Button2 = New Infragistics.Win.Misc.UltraButton()
        Me.Button1 = New Infragistics.Win.Misc.UltraButton()
        Me.Button0 = New Infragistics.Win.Misc.UltraButton()
        Me.panelStops = New System.Windows.Forms.Panel()
        Me.Stop9 = New Infragistics.Win.Misc.UltraButton()
        Me.Stop8 = New Infragistics.Win.Misc.UltraButton()
        Me.Stop7 = New Infragistics.Win.Misc.UltraButton()
        Me.Stop6 = New Infragistics.Win.Misc.UltraButton()
        Me.Stop5 = New Infragistics.Win.Misc.UltraButton()
        Me.Stop4 = New Infragistics.Win.Misc.UltraButton()
        Me.Stop3 = New Infragistics.Win.Misc.UltraButton()
        Me.Stop2 = New Infragistics.Win.Misc.UltraButton()
        Me.Stop1 = New Infragistics.Win.Misc.UltraButton()
        Me.Stop0 = New Infragistics.Win.Misc.UltraButton()
        Me.AxABAX1 = New AxABAXLib.AxABAX()
        Me.MenuStrip1.SuspendLayout()
        Me.panelBank.SuspendLayout()
        CType(Me.Bank9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bank8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bank7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bank6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bank5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bank4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bank3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bank2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bank1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bank0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelSection.SuspendLayout()
        CType(Me.Section9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Section8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Section7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Section6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Section5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Section4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Section3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Section2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Section1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Section0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack0.SuspendLayout()
        CType(Me.pbTrack0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack1.SuspendLayout()
        CType(Me.pbTrack1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack2.SuspendLayout()
        CType(Me.pbTrack2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack3.SuspendLayout()
        CType(Me.pbTrack3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack7.SuspendLayout()
        CType(Me.pbTrack7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack6.SuspendLayout()
        CType(Me.pbTrack6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack5.SuspendLayout()
        CType(Me.pbTrack5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack4.SuspendLayout()
        CType(Me.pbTrack4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack8.SuspendLayout()
        CType(Me.pbTrack8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTrack9.SuspendLayout()
        CType(Me.pbTrack9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.iGridFX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iGridHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelButtons.SuspendLayout()
        Me.panelStops.SuspendLayout()
        CType(Me.AxABAX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem1, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(894, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNewLibrary, Me.mnuFileLoadLibrary, Me.ToolStripSeparator1, Me.mnuFileSaveLibrary, Me.mnuFileSaveAs, Me.ToolStripSeparator2, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "File"
        '
        'mnuFileNewLibrary
        '
        Me.mnuFileNewLibrary.Name = "mnuFileNewLibrary"
        Me.mnuFileNewLibrary.Size = New System.Drawing.Size(139, 22)
        Me.mnuFileNewLibrary.Text = "New Library"
        '
        'mnuFileLoadLibrary
        '
        Me.mnuFileLoadLibrary.Name = "mnuFileLoadLibrary"
        Me.mnuFileLoadLibrary.Size = New System.Drawing.Size(139, 22)
        Me.mnuFileLoadLibrary.Text = "Load Library"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(136, 6)
        '
        'mnuFileSaveLibrary
        '
        Me.mnuFileSaveLibrary.Name = "mnuFileSaveLibrary"
        Me.mnuFileSaveLibrary.Size = New System.Drawing.Size(139, 22)
        Me.mnuFileSaveLibrary.Text = "Save"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Name = "mnuFileSaveAs"
        Me.mnuFileSaveAs.Size = New System.Drawing.Size(139, 22)
        Me.mnuFileSaveAs.Text = "Save As..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(136, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(139, 22)
        Me.mnuFileExit.Text = "Exit"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditBank, Me.ToolStripSeparator5, Me.mnuEditTrackEdit, Me.mnuEditTrackDrag})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(39, 20)
        Me.ToolStripMenuItem2.Text = "Edit"
        '
        'mnuEditBank
        '
        Me.mnuEditBank.Name = "mnuEditBank"
        Me.mnuEditBank.Size = New System.Drawing.Size(202, 22)
        Me.mnuEditBank.Text = "Edit Bank Names"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(199, 6)
        '
        'mnuEditTrackEdit
        '
        Me.mnuEditTrackEdit.Name = "mnuEditTrackEdit"
        Me.mnuEditTrackEdit.Size = New System.Drawing.Size(202, 22)
        Me.mnuEditTrackEdit.Text = "Allow track editing"
        '
        'mnuEditTrackDrag
        '
        Me.mnuEditTrackDrag.Name = "mnuEditTrackDrag"
        Me.mnuEditTrackDrag.Size = New System.Drawing.Size(202, 22)
        Me.mnuEditTrackDrag.Text = "Allow track drag-n-drop"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCustDisplay, Me.ToolStripSeparator3, Me.mnuCustAudio, Me.ToolStripSeparator4, Me.mnuCustAdvanced})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(75, 20)
        Me.ToolStripMenuItem3.Text = "Customize"
        '
        'mnuCustDisplay
        '
        Me.mnuCustDisplay.Name = "mnuCustDisplay"
        Me.mnuCustDisplay.Size = New System.Drawing.Size(172, 22)
        Me.mnuCustDisplay.Text = "Display"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(169, 6)
        '
        'mnuCustAudio
        '
        Me.mnuCustAudio.Name = "mnuCustAudio"
        Me.mnuCustAudio.Size = New System.Drawing.Size(172, 22)
        Me.mnuCustAudio.Text = "Audio Output"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(169, 6)
        '
        'mnuCustAdvanced
        '
        Me.mnuCustAdvanced.Name = "mnuCustAdvanced"
        Me.mnuCustAdvanced.Size = New System.Drawing.Size(172, 22)
        Me.mnuCustAdvanced.Text = "Advanced Options"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowTop, Me.ToolStripSeparator6, Me.mnuWindowRTL})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(63, 20)
        Me.ToolStripMenuItem1.Text = "Window"
        '
        'mnuWindowTop
        '
        Me.mnuWindowTop.Name = "mnuWindowTop"
        Me.mnuWindowTop.Size = New System.Drawing.Size(152, 22)
        Me.mnuWindowTop.Text = "Always on Top"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(149, 6)
        '
        'mnuWindowRTL
        '
        Me.mnuWindowRTL.Name = "mnuWindowRTL"
        Me.mnuWindowRTL.Size = New System.Drawing.Size(152, 22)
        Me.mnuWindowRTL.Text = "Right-to-Left"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(107, 22)
        Me.mnuHelpAbout.Text = "About"
        '
        'ImageListStop
        '
        Me.ImageListStop.ImageStream = CType(resources.GetObject("ImageListStop.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListStop.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListStop.Images.SetKeyName(0, "stop32.png")
        Me.ImageListStop.Images.SetKeyName(1, "stop32_hot.png")
        '
        'ImageList32
        '
        Me.ImageList32.ImageStream = CType(resources.GetObject("ImageList32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList32.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList32.Images.SetKeyName(0, "0_Cold.png")
        Me.ImageList32.Images.SetKeyName(1, "1_Cold.png")
        Me.ImageList32.Images.SetKeyName(2, "2_Cold.png")
        Me.ImageList32.Images.SetKeyName(3, "3_Cold.png")
        Me.ImageList32.Images.SetKeyName(4, "4_Cold.png")
        Me.ImageList32.Images.SetKeyName(5, "5_Cold.png")
        Me.ImageList32.Images.SetKeyName(6, "6_Cold.png")
        Me.ImageList32.Images.SetKeyName(7, "7_Cold.png")
        Me.ImageList32.Images.SetKeyName(8, "8_Cold.png")
        Me.ImageList32.Images.SetKeyName(9, "9_Cold.png")
        Me.ImageList32.Images.SetKeyName(10, "0_Warm.png")
        Me.ImageList32.Images.SetKeyName(11, "1_Warm.png")
        Me.ImageList32.Images.SetKeyName(12, "2_Warm.png")
        Me.ImageList32.Images.SetKeyName(13, "3_Warm.png")
        Me.ImageList32.Images.SetKeyName(14, "4_Warm.png")
        Me.ImageList32.Images.SetKeyName(15, "5_Warm.png")
        Me.ImageList32.Images.SetKeyName(16, "6_Warm.png")
        Me.ImageList32.Images.SetKeyName(17, "7_Warm.png")
        Me.ImageList32.Images.SetKeyName(18, "8_Warm.png")
        Me.ImageList32.Images.SetKeyName(19, "9_Warm.png")
        Me.ImageList32.Images.SetKeyName(20, "0_hot.png")
        Me.ImageList32.Images.SetKeyName(21, "1_hot.png")
        Me.ImageList32.Images.SetKeyName(22, "2_hot.png")
        Me.ImageList32.Images.SetKeyName(23, "3_hot.png")
        Me.ImageList32.Images.SetKeyName(24, "4_hot.png")
        Me.ImageList32.Images.SetKeyName(25, "5_hot.png")
        Me.ImageList32.Images.SetKeyName(26, "6_hot.png")
        Me.ImageList32.Images.SetKeyName(27, "7_hot.png")
        Me.ImageList32.Images.SetKeyName(28, "8_hot.png")
        Me.ImageList32.Images.SetKeyName(29, "9_hot.png")
        '
        'panelBank
        '
        Me.panelBank.Controls.Add(Me.Bank9)
        Me.panelBank.Controls.Add(Me.Bank8)
        Me.panelBank.Controls.Add(Me.Bank7)
        Me.panelBank.Controls.Add(Me.Bank6)
        Me.panelBank.Controls.Add(Me.Bank5)
        Me.panelBank.Controls.Add(Me.Bank4)
        Me.panelBank.Controls.Add(Me.Bank3)
        Me.panelBank.Controls.Add(Me.Bank2)
        Me.panelBank.Controls.Add(Me.Bank1)
        Me.panelBank.Controls.Add(Me.Bank0)
        Me.panelBank.Location = New System.Drawing.Point(11, 40)
        Me.panelBank.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.panelBank.Name = "panelBank"
        Me.panelBank.Size = New System.Drawing.Size(73, 498)
        Me.panelBank.TabIndex = 3
        '
        'Bank9
        '
        Appearance7.BackColor = System.Drawing.Color.Silver
        Appearance7.BackColor2 = System.Drawing.Color.White
        Appearance7.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance7.TextHAlignAsString = "Center"
        Appearance7.TextVAlignAsString = "Middle"
        Me.Bank9.Appearance = Appearance7
        Me.Bank9.BackColor = System.Drawing.Color.Silver
        Me.Bank9.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank9.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance8.BackColor = System.Drawing.Color.LightBlue
        Appearance8.BorderColor = System.Drawing.Color.Blue
        Me.Bank9.CheckedAppearance = Appearance8
        Me.Bank9.Location = New System.Drawing.Point(0, 450)
        Me.Bank9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank9.Name = "Bank9"
        Me.Bank9.Size = New System.Drawing.Size(67, 48)
        Me.Bank9.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank9.TabIndex = 9
        Me.Bank9.TabStop = False
        Me.Bank9.Tag = "9"
        Me.Bank9.Text = "9"
        Me.Bank9.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Bank8
        '
        Appearance4.BackColor = System.Drawing.Color.Silver
        Appearance4.BackColor2 = System.Drawing.Color.White
        Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance4.TextHAlignAsString = "Center"
        Appearance4.TextVAlignAsString = "Middle"
        Me.Bank8.Appearance = Appearance4
        Me.Bank8.BackColor = System.Drawing.Color.Silver
        Me.Bank8.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank8.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance13.BackColor = System.Drawing.Color.LightBlue
        Appearance13.BorderColor = System.Drawing.Color.Blue
        Me.Bank8.CheckedAppearance = Appearance13
        Me.Bank8.Location = New System.Drawing.Point(0, 400)
        Me.Bank8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank8.Name = "Bank8"
        Me.Bank8.Size = New System.Drawing.Size(67, 48)
        Me.Bank8.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank8.TabIndex = 8
        Me.Bank8.TabStop = False
        Me.Bank8.Tag = "8"
        Me.Bank8.Text = "8"
        Me.Bank8.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Bank7
        '
        Appearance5.BackColor = System.Drawing.Color.Silver
        Appearance5.BackColor2 = System.Drawing.Color.White
        Appearance5.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance5.TextHAlignAsString = "Center"
        Appearance5.TextVAlignAsString = "Middle"
        Me.Bank7.Appearance = Appearance5
        Me.Bank7.BackColor = System.Drawing.Color.Silver
        Me.Bank7.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank7.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance1.BackColor = System.Drawing.Color.LightBlue
        Appearance1.BorderColor = System.Drawing.Color.Blue
        Me.Bank7.CheckedAppearance = Appearance1
        Me.Bank7.Location = New System.Drawing.Point(0, 350)
        Me.Bank7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank7.Name = "Bank7"
        Me.Bank7.Size = New System.Drawing.Size(67, 48)
        Me.Bank7.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank7.TabIndex = 7
        Me.Bank7.TabStop = False
        Me.Bank7.Tag = "7"
        Me.Bank7.Text = "7"
        Me.Bank7.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Bank6
        '
        Appearance6.BackColor = System.Drawing.Color.Silver
        Appearance6.BackColor2 = System.Drawing.Color.White
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance6.TextHAlignAsString = "Center"
        Appearance6.TextVAlignAsString = "Middle"
        Me.Bank6.Appearance = Appearance6
        Me.Bank6.BackColor = System.Drawing.Color.Silver
        Me.Bank6.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank6.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance2.BackColor = System.Drawing.Color.LightBlue
        Appearance2.BorderColor = System.Drawing.Color.Blue
        Me.Bank6.CheckedAppearance = Appearance2
        Me.Bank6.Location = New System.Drawing.Point(0, 300)
        Me.Bank6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank6.Name = "Bank6"
        Me.Bank6.Size = New System.Drawing.Size(67, 48)
        Me.Bank6.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank6.TabIndex = 6
        Me.Bank6.TabStop = False
        Me.Bank6.Tag = "6"
        Me.Bank6.Text = "6"
        Me.Bank6.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Bank5
        '
        Appearance3.BackColor = System.Drawing.Color.Silver
        Appearance3.BackColor2 = System.Drawing.Color.White
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance3.TextHAlignAsString = "Center"
        Appearance3.TextVAlignAsString = "Middle"
        Me.Bank5.Appearance = Appearance3
        Me.Bank5.BackColor = System.Drawing.Color.Silver
        Me.Bank5.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance12.BackColor = System.Drawing.Color.LightBlue
        Appearance12.BorderColor = System.Drawing.Color.Blue
        Me.Bank5.CheckedAppearance = Appearance12
        Me.Bank5.Location = New System.Drawing.Point(0, 250)
        Me.Bank5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank5.Name = "Bank5"
        Me.Bank5.Size = New System.Drawing.Size(67, 48)
        Me.Bank5.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank5.TabIndex = 5
        Me.Bank5.TabStop = False
        Me.Bank5.Tag = "5"
        Me.Bank5.Text = "5"
        Me.Bank5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Bank4
        '
        Appearance9.BackColor = System.Drawing.Color.Silver
        Appearance9.BackColor2 = System.Drawing.Color.White
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.TextHAlignAsString = "Center"
        Appearance9.TextVAlignAsString = "Middle"
        Me.Bank4.Appearance = Appearance9
        Me.Bank4.BackColor = System.Drawing.Color.Silver
        Me.Bank4.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance11.BackColor = System.Drawing.Color.LightBlue
        Appearance11.BorderColor = System.Drawing.Color.Blue
        Me.Bank4.CheckedAppearance = Appearance11
        Me.Bank4.Location = New System.Drawing.Point(0, 200)
        Me.Bank4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank4.Name = "Bank4"
        Me.Bank4.Size = New System.Drawing.Size(67, 48)
        Me.Bank4.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank4.TabIndex = 4
        Me.Bank4.TabStop = False
        Me.Bank4.Tag = "4"
        Me.Bank4.Text = "4"
        Me.Bank4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Bank3
        '
        Appearance10.BackColor = System.Drawing.Color.Silver
        Appearance10.BackColor2 = System.Drawing.Color.White
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.TextHAlignAsString = "Center"
        Appearance10.TextVAlignAsString = "Middle"
        Me.Bank3.Appearance = Appearance10
        Me.Bank3.BackColor = System.Drawing.Color.Silver
        Me.Bank3.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance14.BackColor = System.Drawing.Color.LightBlue
        Appearance14.BorderColor = System.Drawing.Color.Blue
        Me.Bank3.CheckedAppearance = Appearance14
        Me.Bank3.Location = New System.Drawing.Point(0, 150)
        Me.Bank3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank3.Name = "Bank3"
        Me.Bank3.Size = New System.Drawing.Size(67, 48)
        Me.Bank3.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank3.TabIndex = 3
        Me.Bank3.TabStop = False
        Me.Bank3.Tag = "3"
        Me.Bank3.Text = "3"
        Me.Bank3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Bank2
        '
        Appearance15.BackColor = System.Drawing.Color.Silver
        Appearance15.BackColor2 = System.Drawing.Color.White
        Appearance15.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance15.TextHAlignAsString = "Center"
        Appearance15.TextVAlignAsString = "Middle"
        Me.Bank2.Appearance = Appearance15
        Me.Bank2.BackColor = System.Drawing.Color.Silver
        Me.Bank2.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance16.BackColor = System.Drawing.Color.LightBlue
        Appearance16.BorderColor = System.Drawing.Color.Blue
        Me.Bank2.CheckedAppearance = Appearance16
        Me.Bank2.Location = New System.Drawing.Point(0, 100)
        Me.Bank2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank2.Name = "Bank2"
        Me.Bank2.Size = New System.Drawing.Size(67, 48)
        Me.Bank2.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank2.TabIndex = 2
        Me.Bank2.TabStop = False
        Me.Bank2.Tag = "2"
        Me.Bank2.Text = "2"
        Me.Bank2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Bank1
        '
        Appearance17.BackColor = System.Drawing.Color.Silver
        Appearance17.BackColor2 = System.Drawing.Color.White
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance17.TextHAlignAsString = "Center"
        Appearance17.TextVAlignAsString = "Middle"
        Me.Bank1.Appearance = Appearance17
        Me.Bank1.BackColor = System.Drawing.Color.Silver
        Me.Bank1.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance18.BackColor = System.Drawing.Color.LightBlue
        Appearance18.BorderColor = System.Drawing.Color.Blue
        Me.Bank1.CheckedAppearance = Appearance18
        Me.Bank1.Location = New System.Drawing.Point(0, 50)
        Me.Bank1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank1.Name = "Bank1"
        Me.Bank1.Size = New System.Drawing.Size(67, 48)
        Me.Bank1.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank1.TabIndex = 1
        Me.Bank1.TabStop = False
        Me.Bank1.Tag = "1"
        Me.Bank1.Text = "1"
        Me.Bank1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Bank0
        '
        Appearance115.BackColor = System.Drawing.Color.Silver
        Appearance115.BackColor2 = System.Drawing.Color.White
        Appearance115.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance115.TextHAlignAsString = "Center"
        Appearance115.TextVAlignAsString = "Middle"
        Me.Bank0.Appearance = Appearance115
        Me.Bank0.BackColor = System.Drawing.Color.Silver
        Me.Bank0.BackColorInternal = System.Drawing.Color.Silver
        Me.Bank0.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance116.BackColor = System.Drawing.Color.LightBlue
        Appearance116.BorderColor = System.Drawing.Color.Blue
        Me.Bank0.CheckedAppearance = Appearance116
        Me.Bank0.Location = New System.Drawing.Point(0, 0)
        Me.Bank0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Bank0.Name = "Bank0"
        Me.Bank0.Size = New System.Drawing.Size(67, 48)
        Me.Bank0.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Bank0.TabIndex = 0
        Me.Bank0.TabStop = False
        Me.Bank0.Tag = "0"
        Me.Bank0.Text = "0"
        Me.Bank0.UseAppStyling = False
        Me.Bank0.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'panelSection
        '
        Me.panelSection.Controls.Add(Me.Section9)
        Me.panelSection.Controls.Add(Me.Section8)
        Me.panelSection.Controls.Add(Me.Section7)
        Me.panelSection.Controls.Add(Me.Section6)
        Me.panelSection.Controls.Add(Me.Section5)
        Me.panelSection.Controls.Add(Me.Section4)
        Me.panelSection.Controls.Add(Me.Section3)
        Me.panelSection.Controls.Add(Me.Section2)
        Me.panelSection.Controls.Add(Me.Section1)
        Me.panelSection.Controls.Add(Me.Section0)
        Me.panelSection.Location = New System.Drawing.Point(91, 40)
        Me.panelSection.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.panelSection.Name = "panelSection"
        Me.panelSection.Size = New System.Drawing.Size(77, 498)
        Me.panelSection.TabIndex = 4
        '
        'Section9
        '
        Appearance33.BackColor = System.Drawing.Color.Silver
        Appearance33.BackColor2 = System.Drawing.Color.White
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.TextHAlignAsString = "Center"
        Appearance33.TextVAlignAsString = "Middle"
        Me.Section9.Appearance = Appearance33
        Me.Section9.BackColor = System.Drawing.Color.Silver
        Me.Section9.BackColorInternal = System.Drawing.Color.Silver
        Me.Section9.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance34.BackColor = System.Drawing.Color.LightBlue
        Appearance34.BorderColor = System.Drawing.Color.Blue
        Me.Section9.CheckedAppearance = Appearance34
        Me.Section9.Location = New System.Drawing.Point(0, 450)
        Me.Section9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section9.Name = "Section9"
        Me.Section9.Size = New System.Drawing.Size(67, 48)
        Me.Section9.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section9.TabIndex = 9
        Me.Section9.TabStop = False
        Me.Section9.Tag = "9"
        Me.Section9.Text = "9"
        Me.Section9.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Section8
        '
        Appearance65.BackColor = System.Drawing.Color.Silver
        Appearance65.BackColor2 = System.Drawing.Color.White
        Appearance65.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance65.TextHAlignAsString = "Center"
        Appearance65.TextVAlignAsString = "Middle"
        Me.Section8.Appearance = Appearance65
        Me.Section8.BackColor = System.Drawing.Color.Silver
        Me.Section8.BackColorInternal = System.Drawing.Color.Silver
        Me.Section8.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance66.BackColor = System.Drawing.Color.LightBlue
        Appearance66.BorderColor = System.Drawing.Color.Blue
        Me.Section8.CheckedAppearance = Appearance66
        Me.Section8.Location = New System.Drawing.Point(0, 400)
        Me.Section8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section8.Name = "Section8"
        Me.Section8.Size = New System.Drawing.Size(67, 48)
        Me.Section8.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section8.TabIndex = 8
        Me.Section8.TabStop = False
        Me.Section8.Tag = "8"
        Me.Section8.Text = "8"
        Me.Section8.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Section7
        '
        Appearance31.BackColor = System.Drawing.Color.Silver
        Appearance31.BackColor2 = System.Drawing.Color.White
        Appearance31.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance31.TextHAlignAsString = "Center"
        Appearance31.TextVAlignAsString = "Middle"
        Me.Section7.Appearance = Appearance31
        Me.Section7.BackColor = System.Drawing.Color.Silver
        Me.Section7.BackColorInternal = System.Drawing.Color.Silver
        Me.Section7.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance32.BackColor = System.Drawing.Color.LightBlue
        Appearance32.BorderColor = System.Drawing.Color.Blue
        Me.Section7.CheckedAppearance = Appearance32
        Me.Section7.Location = New System.Drawing.Point(0, 350)
        Me.Section7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section7.Name = "Section7"
        Me.Section7.Size = New System.Drawing.Size(67, 48)
        Me.Section7.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section7.TabIndex = 7
        Me.Section7.TabStop = False
        Me.Section7.Tag = "7"
        Me.Section7.Text = "7"
        Me.Section7.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Section6
        '
        Appearance63.BackColor = System.Drawing.Color.Silver
        Appearance63.BackColor2 = System.Drawing.Color.White
        Appearance63.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance63.TextHAlignAsString = "Center"
        Appearance63.TextVAlignAsString = "Middle"
        Me.Section6.Appearance = Appearance63
        Me.Section6.BackColor = System.Drawing.Color.Silver
        Me.Section6.BackColorInternal = System.Drawing.Color.Silver
        Me.Section6.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance64.BackColor = System.Drawing.Color.LightBlue
        Appearance64.BorderColor = System.Drawing.Color.Blue
        Me.Section6.CheckedAppearance = Appearance64
        Me.Section6.Location = New System.Drawing.Point(0, 300)
        Me.Section6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section6.Name = "Section6"
        Me.Section6.Size = New System.Drawing.Size(67, 48)
        Me.Section6.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section6.TabIndex = 6
        Me.Section6.TabStop = False
        Me.Section6.Tag = "6"
        Me.Section6.Text = "6"
        Me.Section6.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Section5
        '
        Appearance49.BackColor = System.Drawing.Color.Silver
        Appearance49.BackColor2 = System.Drawing.Color.White
        Appearance49.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance49.TextHAlignAsString = "Center"
        Appearance49.TextVAlignAsString = "Middle"
        Me.Section5.Appearance = Appearance49
        Me.Section5.BackColor = System.Drawing.Color.Silver
        Me.Section5.BackColorInternal = System.Drawing.Color.Silver
        Me.Section5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance50.BackColor = System.Drawing.Color.LightBlue
        Appearance50.BorderColor = System.Drawing.Color.Blue
        Me.Section5.CheckedAppearance = Appearance50
        Me.Section5.Location = New System.Drawing.Point(0, 250)
        Me.Section5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section5.Name = "Section5"
        Me.Section5.Size = New System.Drawing.Size(67, 48)
        Me.Section5.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section5.TabIndex = 5
        Me.Section5.TabStop = False
        Me.Section5.Tag = "5"
        Me.Section5.Text = "5"
        Me.Section5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Section4
        '
        Appearance69.BackColor = System.Drawing.Color.Silver
        Appearance69.BackColor2 = System.Drawing.Color.White
        Appearance69.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance69.TextHAlignAsString = "Center"
        Appearance69.TextVAlignAsString = "Middle"
        Me.Section4.Appearance = Appearance69
        Me.Section4.BackColor = System.Drawing.Color.Silver
        Me.Section4.BackColorInternal = System.Drawing.Color.Silver
        Me.Section4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance70.BackColor = System.Drawing.Color.LightBlue
        Appearance70.BorderColor = System.Drawing.Color.Blue
        Me.Section4.CheckedAppearance = Appearance70
        Me.Section4.Location = New System.Drawing.Point(0, 200)
        Me.Section4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section4.Name = "Section4"
        Me.Section4.Size = New System.Drawing.Size(67, 48)
        Me.Section4.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section4.TabIndex = 4
        Me.Section4.TabStop = False
        Me.Section4.Tag = "4"
        Me.Section4.Text = "4"
        Me.Section4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Section3
        '
        Appearance67.BackColor = System.Drawing.Color.Silver
        Appearance67.BackColor2 = System.Drawing.Color.White
        Appearance67.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance67.TextHAlignAsString = "Center"
        Appearance67.TextVAlignAsString = "Middle"
        Me.Section3.Appearance = Appearance67
        Me.Section3.BackColor = System.Drawing.Color.Silver
        Me.Section3.BackColorInternal = System.Drawing.Color.Silver
        Me.Section3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance68.BackColor = System.Drawing.Color.LightBlue
        Appearance68.BorderColor = System.Drawing.Color.Blue
        Me.Section3.CheckedAppearance = Appearance68
        Me.Section3.Location = New System.Drawing.Point(0, 150)
        Me.Section3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section3.Name = "Section3"
        Me.Section3.Size = New System.Drawing.Size(67, 48)
        Me.Section3.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section3.TabIndex = 3
        Me.Section3.TabStop = False
        Me.Section3.Tag = "3"
        Me.Section3.Text = "3"
        Me.Section3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Section2
        '
        Appearance55.BackColor = System.Drawing.Color.Silver
        Appearance55.BackColor2 = System.Drawing.Color.White
        Appearance55.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance55.TextHAlignAsString = "Center"
        Appearance55.TextVAlignAsString = "Middle"
        Me.Section2.Appearance = Appearance55
        Me.Section2.BackColor = System.Drawing.Color.Silver
        Me.Section2.BackColorInternal = System.Drawing.Color.Silver
        Me.Section2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance56.BackColor = System.Drawing.Color.LightBlue
        Appearance56.BorderColor = System.Drawing.Color.Blue
        Me.Section2.CheckedAppearance = Appearance56
        Me.Section2.Location = New System.Drawing.Point(0, 100)
        Me.Section2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section2.Name = "Section2"
        Me.Section2.Size = New System.Drawing.Size(67, 48)
        Me.Section2.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section2.TabIndex = 2
        Me.Section2.TabStop = False
        Me.Section2.Tag = "2"
        Me.Section2.Text = "2"
        Me.Section2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Section1
        '
        Appearance47.BackColor = System.Drawing.Color.Silver
        Appearance47.BackColor2 = System.Drawing.Color.White
        Appearance47.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance47.TextHAlignAsString = "Center"
        Appearance47.TextVAlignAsString = "Middle"
        Me.Section1.Appearance = Appearance47
        Me.Section1.BackColor = System.Drawing.Color.Silver
        Me.Section1.BackColorInternal = System.Drawing.Color.Silver
        Me.Section1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance48.BackColor = System.Drawing.Color.LightBlue
        Appearance48.BorderColor = System.Drawing.Color.Blue
        Me.Section1.CheckedAppearance = Appearance48
        Me.Section1.Location = New System.Drawing.Point(0, 50)
        Me.Section1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section1.Name = "Section1"
        Me.Section1.Size = New System.Drawing.Size(67, 48)
        Me.Section1.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section1.TabIndex = 1
        Me.Section1.TabStop = False
        Me.Section1.Tag = "1"
        Me.Section1.Text = "1"
        Me.Section1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Section0
        '
        Appearance45.BackColor = System.Drawing.Color.Silver
        Appearance45.BackColor2 = System.Drawing.Color.White
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.TextHAlignAsString = "Center"
        Appearance45.TextVAlignAsString = "Middle"
        Me.Section0.Appearance = Appearance45
        Me.Section0.BackColor = System.Drawing.Color.Silver
        Me.Section0.BackColorInternal = System.Drawing.Color.Silver
        Me.Section0.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Appearance46.BackColor = System.Drawing.Color.LightBlue
        Appearance46.BorderColor = System.Drawing.Color.Blue
        Me.Section0.CheckedAppearance = Appearance46
        Me.Section0.Location = New System.Drawing.Point(0, 0)
        Me.Section0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Section0.Name = "Section0"
        Me.Section0.Size = New System.Drawing.Size(67, 48)
        Me.Section0.Style = Infragistics.Win.EditCheckStyle.Button
        Me.Section0.TabIndex = 0
        Me.Section0.TabStop = False
        Me.Section0.Tag = "0"
        Me.Section0.Text = "0"
        Me.Section0.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'pnlTrack0
        '
        Me.pnlTrack0.AllowDrop = True
        Me.pnlTrack0.BackColor = System.Drawing.Color.Black
        Me.pnlTrack0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack0.Controls.Add(Me.lblEnds0)
        Me.pnlTrack0.Controls.Add(Me.lblTime0)
        Me.pnlTrack0.Controls.Add(Me.lblComments0)
        Me.pnlTrack0.Controls.Add(Me.lblTrack0)
        Me.pnlTrack0.Controls.Add(Me.UltraButton1)
        Me.pnlTrack0.Controls.Add(Me.UltraButton15)
        Me.pnlTrack0.Controls.Add(Me.UltraButton3)
        Me.pnlTrack0.Controls.Add(Me.UltraButton5)
        Me.pnlTrack0.Controls.Add(Me.UltraButton13)
        Me.pnlTrack0.Controls.Add(Me.UltraButton7)
        Me.pnlTrack0.Controls.Add(Me.UltraButton9)
        Me.pnlTrack0.Location = New System.Drawing.Point(328, 40)
        Me.pnlTrack0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack0.Name = "pnlTrack0"
        Me.pnlTrack0.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack0.TabIndex = 45
        Me.pnlTrack0.Tag = "0"
        '
        'lblEnds0
        '
        Me.lblEnds0.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds0.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds0.Location = New System.Drawing.Point(248, 25)
        Me.lblEnds0.Name = "lblEnds0"
        Me.lblEnds0.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds0.TabIndex = 84
        Me.lblEnds0.Text = "0:00"
        Me.lblEnds0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime0
        '
        Me.lblTime0.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime0.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime0.Location = New System.Drawing.Point(248, 3)
        Me.lblTime0.Name = "lblTime0"
        Me.lblTime0.Size = New System.Drawing.Size(50, 19)
        Me.lblTime0.TabIndex = 83
        Me.lblTime0.Text = "0:00"
        Me.lblTime0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments0
        '
        Me.lblComments0.AllowDrop = True
        Me.lblComments0.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments0.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments0.Location = New System.Drawing.Point(3, 25)
        Me.lblComments0.Name = "lblComments0"
        Me.lblComments0.Size = New System.Drawing.Size(239, 19)
        Me.lblComments0.TabIndex = 1
        Me.lblComments0.Tag = "0"
        Me.lblComments0.Text = "comments"
        '
        'lblTrack0
        '
        Me.lblTrack0.AllowDrop = True
        Me.lblTrack0.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack0.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack0.Location = New System.Drawing.Point(3, 3)
        Me.lblTrack0.Name = "lblTrack0"
        Me.lblTrack0.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack0.TabIndex = 0
        Me.lblTrack0.Tag = "0"
        Me.lblTrack0.Text = "Track 0"
        '
        'UltraButton1
        '
        Me.UltraButton1.AcceptsFocus = False
        Appearance39.BackColor = System.Drawing.Color.Silver
        Appearance39.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance39.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance39.Image = "stop.png"
        Appearance39.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance39.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton1.Appearance = Appearance39
        Me.UltraButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton1.ImageList = Me.ImageListStop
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
        Appearance57.BackColor = System.Drawing.Color.Silver
        Appearance57.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance57.Image = "stop.png"
        Appearance57.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance57.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton15.Appearance = Appearance57
        Me.UltraButton15.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton15.ImageList = Me.ImageListStop
        Me.UltraButton15.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton15.Location = New System.Drawing.Point(0, 405)
        Me.UltraButton15.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton15.Name = "UltraButton15"
        Appearance58.Image = "stop_hot.png"
        Me.UltraButton15.PressedAppearance = Appearance58
        Me.UltraButton15.ShowFocusRect = False
        Me.UltraButton15.Size = New System.Drawing.Size(263, 62)
        Me.UltraButton15.TabIndex = 82
        Me.UltraButton15.TabStop = False
        '
        'UltraButton3
        '
        Me.UltraButton3.AcceptsFocus = False
        Appearance59.BackColor = System.Drawing.Color.Silver
        Appearance59.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance59.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance59.Image = "stop.png"
        Appearance59.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance59.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton3.Appearance = Appearance59
        Me.UltraButton3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton3.ImageList = Me.ImageListStop
        Me.UltraButton3.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton3.Location = New System.Drawing.Point(0, 110)
        Me.UltraButton3.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton3.Name = "UltraButton3"
        Appearance60.Image = "stop_hot.png"
        Me.UltraButton3.PressedAppearance = Appearance60
        Me.UltraButton3.ShowFocusRect = False
        Me.UltraButton3.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton3.TabIndex = 58
        Me.UltraButton3.TabStop = False
        '
        'UltraButton5
        '
        Me.UltraButton5.AcceptsFocus = False
        Appearance61.BackColor = System.Drawing.Color.Silver
        Appearance61.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance61.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance61.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance61.Image = "stop.png"
        Appearance61.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance61.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton5.Appearance = Appearance61
        Me.UltraButton5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton5.ImageList = Me.ImageListStop
        Me.UltraButton5.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton5.Location = New System.Drawing.Point(0, 162)
        Me.UltraButton5.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton5.Name = "UltraButton5"
        Appearance19.Image = "stop_hot.png"
        Me.UltraButton5.PressedAppearance = Appearance19
        Me.UltraButton5.ShowFocusRect = False
        Me.UltraButton5.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton5.TabIndex = 62
        Me.UltraButton5.TabStop = False
        '
        'UltraButton13
        '
        Me.UltraButton13.AcceptsFocus = False
        Appearance20.BackColor = System.Drawing.Color.Silver
        Appearance20.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance20.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance20.Image = "stop.png"
        Appearance20.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance20.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton13.Appearance = Appearance20
        Me.UltraButton13.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton13.ImageList = Me.ImageListStop
        Me.UltraButton13.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton13.Location = New System.Drawing.Point(0, 213)
        Me.UltraButton13.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton13.Name = "UltraButton13"
        Appearance21.Image = "stop_hot.png"
        Me.UltraButton13.PressedAppearance = Appearance21
        Me.UltraButton13.ShowFocusRect = False
        Me.UltraButton13.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton13.TabIndex = 66
        Me.UltraButton13.TabStop = False
        '
        'UltraButton7
        '
        Me.UltraButton7.AcceptsFocus = False
        Appearance22.BackColor = System.Drawing.Color.Silver
        Appearance22.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.Image = "stop.png"
        Appearance22.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance22.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton7.Appearance = Appearance22
        Me.UltraButton7.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton7.ImageList = Me.ImageListStop
        Me.UltraButton7.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton7.Location = New System.Drawing.Point(0, 369)
        Me.UltraButton7.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton7.Name = "UltraButton7"
        Appearance23.Image = "stop_hot.png"
        Me.UltraButton7.PressedAppearance = Appearance23
        Me.UltraButton7.ShowFocusRect = False
        Me.UltraButton7.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton7.TabIndex = 78
        Me.UltraButton7.TabStop = False
        '
        'UltraButton9
        '
        Me.UltraButton9.AcceptsFocus = False
        Appearance24.BackColor = System.Drawing.Color.Silver
        Appearance24.BackColor2 = System.Drawing.Color.Gainsboro
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance24.Image = "stop.png"
        Appearance24.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance24.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.UltraButton9.Appearance = Appearance24
        Me.UltraButton9.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.UltraButton9.ImageList = Me.ImageListStop
        Me.UltraButton9.ImageSize = New System.Drawing.Size(24, 24)
        Me.UltraButton9.Location = New System.Drawing.Point(0, 318)
        Me.UltraButton9.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.UltraButton9.Name = "UltraButton9"
        Appearance25.Image = "stop_hot.png"
        Me.UltraButton9.PressedAppearance = Appearance25
        Me.UltraButton9.ShowFocusRect = False
        Me.UltraButton9.Size = New System.Drawing.Size(48, 32)
        Me.UltraButton9.TabIndex = 74
        Me.UltraButton9.TabStop = False
        '
        'pbTrack0
        '
        Me.pbTrack0.Location = New System.Drawing.Point(168, 40)
        Me.pbTrack0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack0.Name = "pbTrack0"
        Me.pbTrack0.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack0.TabIndex = 44
        Me.pbTrack0.TabStop = False
        '
        'pnlAMPSlogo
        '
        Me.pnlAMPSlogo.BackColor = System.Drawing.Color.Transparent
        Me.pnlAMPSlogo.BackgroundImage = CType(resources.GetObject("pnlAMPSlogo.BackgroundImage"), System.Drawing.Image)
        Me.pnlAMPSlogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlAMPSlogo.Location = New System.Drawing.Point(701, 44)
        Me.pnlAMPSlogo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlAMPSlogo.Name = "pnlAMPSlogo"
        Me.pnlAMPSlogo.Size = New System.Drawing.Size(61, 48)
        Me.pnlAMPSlogo.TabIndex = 49
        '
        'pnlTrack1
        '
        Me.pnlTrack1.AllowDrop = True
        Me.pnlTrack1.BackColor = System.Drawing.Color.Black
        Me.pnlTrack1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack1.Controls.Add(Me.lblEnds1)
        Me.pnlTrack1.Controls.Add(Me.lblTime1)
        Me.pnlTrack1.Controls.Add(Me.lblComments1)
        Me.pnlTrack1.Controls.Add(Me.lblTrack1)
        Me.pnlTrack1.Location = New System.Drawing.Point(328, 90)
        Me.pnlTrack1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack1.Name = "pnlTrack1"
        Me.pnlTrack1.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack1.TabIndex = 52
        Me.pnlTrack1.Tag = "1"
        '
        'lblEnds1
        '
        Me.lblEnds1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds1.Location = New System.Drawing.Point(248, 26)
        Me.lblEnds1.Name = "lblEnds1"
        Me.lblEnds1.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds1.TabIndex = 86
        Me.lblEnds1.Text = "0:00"
        Me.lblEnds1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime1
        '
        Me.lblTime1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime1.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime1.Location = New System.Drawing.Point(248, 6)
        Me.lblTime1.Name = "lblTime1"
        Me.lblTime1.Size = New System.Drawing.Size(50, 19)
        Me.lblTime1.TabIndex = 85
        Me.lblTime1.Text = "0:00"
        Me.lblTime1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments1
        '
        Me.lblComments1.AllowDrop = True
        Me.lblComments1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments1.Location = New System.Drawing.Point(3, 25)
        Me.lblComments1.Name = "lblComments1"
        Me.lblComments1.Size = New System.Drawing.Size(239, 19)
        Me.lblComments1.TabIndex = 1
        Me.lblComments1.Tag = "1"
        Me.lblComments1.Text = "comments"
        '
        'lblTrack1
        '
        Me.lblTrack1.AllowDrop = True
        Me.lblTrack1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack1.Location = New System.Drawing.Point(3, 5)
        Me.lblTrack1.Name = "lblTrack1"
        Me.lblTrack1.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack1.TabIndex = 0
        Me.lblTrack1.Tag = "1"
        Me.lblTrack1.Text = "Track 1"
        '
        'pbTrack1
        '
        Me.pbTrack1.Location = New System.Drawing.Point(168, 90)
        Me.pbTrack1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack1.Name = "pbTrack1"
        Me.pbTrack1.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack1.TabIndex = 51
        Me.pbTrack1.TabStop = False
        '
        'pnlTrack2
        '
        Me.pnlTrack2.AllowDrop = True
        Me.pnlTrack2.BackColor = System.Drawing.Color.Black
        Me.pnlTrack2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack2.Controls.Add(Me.lblEnds2)
        Me.pnlTrack2.Controls.Add(Me.lblTime2)
        Me.pnlTrack2.Controls.Add(Me.lblComments2)
        Me.pnlTrack2.Controls.Add(Me.lblTrack2)
        Me.pnlTrack2.Location = New System.Drawing.Point(328, 140)
        Me.pnlTrack2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack2.Name = "pnlTrack2"
        Me.pnlTrack2.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack2.TabIndex = 56
        Me.pnlTrack2.Tag = "2"
        '
        'lblEnds2
        '
        Me.lblEnds2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds2.Location = New System.Drawing.Point(248, 26)
        Me.lblEnds2.Name = "lblEnds2"
        Me.lblEnds2.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds2.TabIndex = 86
        Me.lblEnds2.Text = "0:00"
        Me.lblEnds2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime2
        '
        Me.lblTime2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime2.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime2.Location = New System.Drawing.Point(248, 6)
        Me.lblTime2.Name = "lblTime2"
        Me.lblTime2.Size = New System.Drawing.Size(50, 19)
        Me.lblTime2.TabIndex = 85
        Me.lblTime2.Text = "0:00"
        Me.lblTime2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments2
        '
        Me.lblComments2.AllowDrop = True
        Me.lblComments2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments2.Location = New System.Drawing.Point(3, 25)
        Me.lblComments2.Name = "lblComments2"
        Me.lblComments2.Size = New System.Drawing.Size(239, 19)
        Me.lblComments2.TabIndex = 1
        Me.lblComments2.Tag = "2"
        Me.lblComments2.Text = "comments"
        '
        'lblTrack2
        '
        Me.lblTrack2.AllowDrop = True
        Me.lblTrack2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack2.Location = New System.Drawing.Point(3, 3)
        Me.lblTrack2.Name = "lblTrack2"
        Me.lblTrack2.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack2.TabIndex = 0
        Me.lblTrack2.Tag = "2"
        Me.lblTrack2.Text = "Track 2"
        '
        'pbTrack2
        '
        Me.pbTrack2.Location = New System.Drawing.Point(168, 140)
        Me.pbTrack2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack2.Name = "pbTrack2"
        Me.pbTrack2.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack2.TabIndex = 55
        Me.pbTrack2.TabStop = False
        '
        'pnlTrack3
        '
        Me.pnlTrack3.AllowDrop = True
        Me.pnlTrack3.BackColor = System.Drawing.Color.Black
        Me.pnlTrack3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack3.Controls.Add(Me.lblEnds3)
        Me.pnlTrack3.Controls.Add(Me.lblTime3)
        Me.pnlTrack3.Controls.Add(Me.lblComments3)
        Me.pnlTrack3.Controls.Add(Me.lblTrack3)
        Me.pnlTrack3.Location = New System.Drawing.Point(328, 190)
        Me.pnlTrack3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack3.Name = "pnlTrack3"
        Me.pnlTrack3.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack3.TabIndex = 60
        Me.pnlTrack3.Tag = "3"
        '
        'lblEnds3
        '
        Me.lblEnds3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds3.Location = New System.Drawing.Point(248, 25)
        Me.lblEnds3.Name = "lblEnds3"
        Me.lblEnds3.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds3.TabIndex = 86
        Me.lblEnds3.Text = "0:00"
        Me.lblEnds3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime3
        '
        Me.lblTime3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime3.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime3.Location = New System.Drawing.Point(248, 3)
        Me.lblTime3.Name = "lblTime3"
        Me.lblTime3.Size = New System.Drawing.Size(50, 19)
        Me.lblTime3.TabIndex = 85
        Me.lblTime3.Text = "0:00"
        Me.lblTime3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments3
        '
        Me.lblComments3.AllowDrop = True
        Me.lblComments3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments3.Location = New System.Drawing.Point(3, 25)
        Me.lblComments3.Name = "lblComments3"
        Me.lblComments3.Size = New System.Drawing.Size(239, 19)
        Me.lblComments3.TabIndex = 1
        Me.lblComments3.Tag = "3"
        Me.lblComments3.Text = "comments"
        '
        'lblTrack3
        '
        Me.lblTrack3.AllowDrop = True
        Me.lblTrack3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack3.Location = New System.Drawing.Point(3, 3)
        Me.lblTrack3.Name = "lblTrack3"
        Me.lblTrack3.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack3.TabIndex = 0
        Me.lblTrack3.Tag = "3"
        Me.lblTrack3.Text = "Track 3"
        '
        'pbTrack3
        '
        Me.pbTrack3.Location = New System.Drawing.Point(168, 190)
        Me.pbTrack3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack3.Name = "pbTrack3"
        Me.pbTrack3.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack3.TabIndex = 59
        Me.pbTrack3.TabStop = False
        '
        'pnlTrack7
        '
        Me.pnlTrack7.AllowDrop = True
        Me.pnlTrack7.BackColor = System.Drawing.Color.Black
        Me.pnlTrack7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack7.Controls.Add(Me.lblEnds7)
        Me.pnlTrack7.Controls.Add(Me.lblTime7)
        Me.pnlTrack7.Controls.Add(Me.lblComments7)
        Me.pnlTrack7.Controls.Add(Me.lblTrack7)
        Me.pnlTrack7.Location = New System.Drawing.Point(328, 390)
        Me.pnlTrack7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack7.Name = "pnlTrack7"
        Me.pnlTrack7.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack7.TabIndex = 76
        Me.pnlTrack7.Tag = "7"
        '
        'lblEnds7
        '
        Me.lblEnds7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds7.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds7.Location = New System.Drawing.Point(248, 25)
        Me.lblEnds7.Name = "lblEnds7"
        Me.lblEnds7.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds7.TabIndex = 86
        Me.lblEnds7.Text = "0:00"
        Me.lblEnds7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime7
        '
        Me.lblTime7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime7.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime7.Location = New System.Drawing.Point(248, 3)
        Me.lblTime7.Name = "lblTime7"
        Me.lblTime7.Size = New System.Drawing.Size(50, 19)
        Me.lblTime7.TabIndex = 85
        Me.lblTime7.Text = "0:00"
        Me.lblTime7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments7
        '
        Me.lblComments7.AllowDrop = True
        Me.lblComments7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments7.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments7.Location = New System.Drawing.Point(3, 25)
        Me.lblComments7.Name = "lblComments7"
        Me.lblComments7.Size = New System.Drawing.Size(239, 19)
        Me.lblComments7.TabIndex = 1
        Me.lblComments7.Tag = "7"
        Me.lblComments7.Text = "comments"
        '
        'lblTrack7
        '
        Me.lblTrack7.AllowDrop = True
        Me.lblTrack7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack7.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack7.Location = New System.Drawing.Point(3, 3)
        Me.lblTrack7.Name = "lblTrack7"
        Me.lblTrack7.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack7.TabIndex = 0
        Me.lblTrack7.Tag = "7"
        Me.lblTrack7.Text = "Track 7"
        '
        'pbTrack7
        '
        Me.pbTrack7.Location = New System.Drawing.Point(168, 390)
        Me.pbTrack7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack7.Name = "pbTrack7"
        Me.pbTrack7.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack7.TabIndex = 75
        Me.pbTrack7.TabStop = False
        '
        'pnlTrack6
        '
        Me.pnlTrack6.AllowDrop = True
        Me.pnlTrack6.BackColor = System.Drawing.Color.Black
        Me.pnlTrack6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack6.Controls.Add(Me.lblEnds6)
        Me.pnlTrack6.Controls.Add(Me.lblTime6)
        Me.pnlTrack6.Controls.Add(Me.lblComments6)
        Me.pnlTrack6.Controls.Add(Me.lblTrack6)
        Me.pnlTrack6.Location = New System.Drawing.Point(328, 340)
        Me.pnlTrack6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack6.Name = "pnlTrack6"
        Me.pnlTrack6.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack6.TabIndex = 72
        Me.pnlTrack6.Tag = "6"
        '
        'lblEnds6
        '
        Me.lblEnds6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds6.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds6.Location = New System.Drawing.Point(248, 25)
        Me.lblEnds6.Name = "lblEnds6"
        Me.lblEnds6.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds6.TabIndex = 86
        Me.lblEnds6.Text = "0:00"
        Me.lblEnds6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime6
        '
        Me.lblTime6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime6.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime6.Location = New System.Drawing.Point(248, 3)
        Me.lblTime6.Name = "lblTime6"
        Me.lblTime6.Size = New System.Drawing.Size(50, 19)
        Me.lblTime6.TabIndex = 85
        Me.lblTime6.Text = "0:00"
        Me.lblTime6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments6
        '
        Me.lblComments6.AllowDrop = True
        Me.lblComments6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments6.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments6.Location = New System.Drawing.Point(3, 25)
        Me.lblComments6.Name = "lblComments6"
        Me.lblComments6.Size = New System.Drawing.Size(239, 19)
        Me.lblComments6.TabIndex = 1
        Me.lblComments6.Tag = "6"
        Me.lblComments6.Text = "comments"
        '
        'lblTrack6
        '
        Me.lblTrack6.AllowDrop = True
        Me.lblTrack6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack6.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack6.Location = New System.Drawing.Point(3, 3)
        Me.lblTrack6.Name = "lblTrack6"
        Me.lblTrack6.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack6.TabIndex = 0
        Me.lblTrack6.Tag = "6"
        Me.lblTrack6.Text = "Track 6"
        '
        'pbTrack6
        '
        Me.pbTrack6.Location = New System.Drawing.Point(168, 340)
        Me.pbTrack6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack6.Name = "pbTrack6"
        Me.pbTrack6.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack6.TabIndex = 71
        Me.pbTrack6.TabStop = False
        '
        'pnlTrack5
        '
        Me.pnlTrack5.AllowDrop = True
        Me.pnlTrack5.BackColor = System.Drawing.Color.Black
        Me.pnlTrack5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack5.Controls.Add(Me.lblEnds5)
        Me.pnlTrack5.Controls.Add(Me.lblTime5)
        Me.pnlTrack5.Controls.Add(Me.lblComments5)
        Me.pnlTrack5.Controls.Add(Me.lblTrack5)
        Me.pnlTrack5.Location = New System.Drawing.Point(328, 290)
        Me.pnlTrack5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack5.Name = "pnlTrack5"
        Me.pnlTrack5.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack5.TabIndex = 68
        Me.pnlTrack5.Tag = "5"
        '
        'lblEnds5
        '
        Me.lblEnds5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds5.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds5.Location = New System.Drawing.Point(248, 25)
        Me.lblEnds5.Name = "lblEnds5"
        Me.lblEnds5.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds5.TabIndex = 86
        Me.lblEnds5.Text = "0:00"
        Me.lblEnds5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime5
        '
        Me.lblTime5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime5.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime5.Location = New System.Drawing.Point(248, 5)
        Me.lblTime5.Name = "lblTime5"
        Me.lblTime5.Size = New System.Drawing.Size(50, 19)
        Me.lblTime5.TabIndex = 85
        Me.lblTime5.Text = "0:00"
        Me.lblTime5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments5
        '
        Me.lblComments5.AllowDrop = True
        Me.lblComments5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments5.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments5.Location = New System.Drawing.Point(3, 25)
        Me.lblComments5.Name = "lblComments5"
        Me.lblComments5.Size = New System.Drawing.Size(239, 19)
        Me.lblComments5.TabIndex = 1
        Me.lblComments5.Tag = "5"
        Me.lblComments5.Text = "comments"
        '
        'lblTrack5
        '
        Me.lblTrack5.AllowDrop = True
        Me.lblTrack5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack5.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack5.Location = New System.Drawing.Point(3, 5)
        Me.lblTrack5.Name = "lblTrack5"
        Me.lblTrack5.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack5.TabIndex = 0
        Me.lblTrack5.Tag = "5"
        Me.lblTrack5.Text = "Track 5"
        '
        'pbTrack5
        '
        Me.pbTrack5.Location = New System.Drawing.Point(168, 290)
        Me.pbTrack5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack5.Name = "pbTrack5"
        Me.pbTrack5.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack5.TabIndex = 67
        Me.pbTrack5.TabStop = False
        '
        'pnlTrack4
        '
        Me.pnlTrack4.AllowDrop = True
        Me.pnlTrack4.BackColor = System.Drawing.Color.Black
        Me.pnlTrack4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack4.Controls.Add(Me.lblEnds4)
        Me.pnlTrack4.Controls.Add(Me.lblTime4)
        Me.pnlTrack4.Controls.Add(Me.lblComments4)
        Me.pnlTrack4.Controls.Add(Me.lblTrack4)
        Me.pnlTrack4.Location = New System.Drawing.Point(328, 240)
        Me.pnlTrack4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack4.Name = "pnlTrack4"
        Me.pnlTrack4.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack4.TabIndex = 64
        Me.pnlTrack4.Tag = "4"
        '
        'lblEnds4
        '
        Me.lblEnds4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds4.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds4.Location = New System.Drawing.Point(248, 25)
        Me.lblEnds4.Name = "lblEnds4"
        Me.lblEnds4.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds4.TabIndex = 86
        Me.lblEnds4.Text = "0:00"
        Me.lblEnds4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime4
        '
        Me.lblTime4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime4.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime4.Location = New System.Drawing.Point(248, 3)
        Me.lblTime4.Name = "lblTime4"
        Me.lblTime4.Size = New System.Drawing.Size(50, 19)
        Me.lblTime4.TabIndex = 85
        Me.lblTime4.Text = "0:00"
        Me.lblTime4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments4
        '
        Me.lblComments4.AllowDrop = True
        Me.lblComments4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments4.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments4.Location = New System.Drawing.Point(3, 25)
        Me.lblComments4.Name = "lblComments4"
        Me.lblComments4.Size = New System.Drawing.Size(239, 19)
        Me.lblComments4.TabIndex = 1
        Me.lblComments4.Tag = "4"
        Me.lblComments4.Text = "comments"
        '
        'lblTrack4
        '
        Me.lblTrack4.AllowDrop = True
        Me.lblTrack4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack4.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack4.Location = New System.Drawing.Point(3, 3)
        Me.lblTrack4.Name = "lblTrack4"
        Me.lblTrack4.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack4.TabIndex = 0
        Me.lblTrack4.Tag = "4"
        Me.lblTrack4.Text = "Track 4"
        '
        'pbTrack4
        '
        Me.pbTrack4.Location = New System.Drawing.Point(168, 240)
        Me.pbTrack4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack4.Name = "pbTrack4"
        Me.pbTrack4.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack4.TabIndex = 63
        Me.pbTrack4.TabStop = False
        '
        'pnlTrack8
        '
        Me.pnlTrack8.AllowDrop = True
        Me.pnlTrack8.BackColor = System.Drawing.Color.Black
        Me.pnlTrack8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack8.Controls.Add(Me.lblEnds8)
        Me.pnlTrack8.Controls.Add(Me.lblTime8)
        Me.pnlTrack8.Controls.Add(Me.lblComments8)
        Me.pnlTrack8.Controls.Add(Me.lblTrack8)
        Me.pnlTrack8.Location = New System.Drawing.Point(328, 440)
        Me.pnlTrack8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack8.Name = "pnlTrack8"
        Me.pnlTrack8.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack8.TabIndex = 80
        Me.pnlTrack8.Tag = "8"
        '
        'lblEnds8
        '
        Me.lblEnds8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds8.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds8.Location = New System.Drawing.Point(248, 25)
        Me.lblEnds8.Name = "lblEnds8"
        Me.lblEnds8.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds8.TabIndex = 86
        Me.lblEnds8.Text = "0:00"
        Me.lblEnds8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime8
        '
        Me.lblTime8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime8.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime8.Location = New System.Drawing.Point(248, 3)
        Me.lblTime8.Name = "lblTime8"
        Me.lblTime8.Size = New System.Drawing.Size(50, 19)
        Me.lblTime8.TabIndex = 85
        Me.lblTime8.Text = "0:00"
        Me.lblTime8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments8
        '
        Me.lblComments8.AllowDrop = True
        Me.lblComments8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments8.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments8.Location = New System.Drawing.Point(3, 25)
        Me.lblComments8.Name = "lblComments8"
        Me.lblComments8.Size = New System.Drawing.Size(239, 19)
        Me.lblComments8.TabIndex = 1
        Me.lblComments8.Tag = "8"
        Me.lblComments8.Text = "comments"
        '
        'lblTrack8
        '
        Me.lblTrack8.AllowDrop = True
        Me.lblTrack8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack8.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack8.Location = New System.Drawing.Point(3, 3)
        Me.lblTrack8.Name = "lblTrack8"
        Me.lblTrack8.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack8.TabIndex = 0
        Me.lblTrack8.Tag = "8"
        Me.lblTrack8.Text = "Track 8"
        '
        'pbTrack8
        '
        Me.pbTrack8.Location = New System.Drawing.Point(168, 440)
        Me.pbTrack8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack8.Name = "pbTrack8"
        Me.pbTrack8.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack8.TabIndex = 79
        Me.pbTrack8.TabStop = False
        '
        'pnlTrack9
        '
        Me.pnlTrack9.AllowDrop = True
        Me.pnlTrack9.BackColor = System.Drawing.Color.Black
        Me.pnlTrack9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTrack9.Controls.Add(Me.lblEnds9)
        Me.pnlTrack9.Controls.Add(Me.lblTime9)
        Me.pnlTrack9.Controls.Add(Me.lblComments9)
        Me.pnlTrack9.Controls.Add(Me.lblTrack9)
        Me.pnlTrack9.Location = New System.Drawing.Point(328, 490)
        Me.pnlTrack9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlTrack9.Name = "pnlTrack9"
        Me.pnlTrack9.Size = New System.Drawing.Size(306, 48)
        Me.pnlTrack9.TabIndex = 84
        Me.pnlTrack9.Tag = "9"
        '
        'lblEnds9
        '
        Me.lblEnds9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEnds9.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblEnds9.Location = New System.Drawing.Point(248, 25)
        Me.lblEnds9.Name = "lblEnds9"
        Me.lblEnds9.Size = New System.Drawing.Size(50, 19)
        Me.lblEnds9.TabIndex = 86
        Me.lblEnds9.Text = "0:00"
        Me.lblEnds9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTime9
        '
        Me.lblTime9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTime9.ForeColor = System.Drawing.Color.Yellow
        Me.lblTime9.Location = New System.Drawing.Point(248, 3)
        Me.lblTime9.Name = "lblTime9"
        Me.lblTime9.Size = New System.Drawing.Size(50, 19)
        Me.lblTime9.TabIndex = 85
        Me.lblTime9.Text = "0:00"
        Me.lblTime9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblComments9
        '
        Me.lblComments9.AllowDrop = True
        Me.lblComments9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComments9.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblComments9.Location = New System.Drawing.Point(3, 25)
        Me.lblComments9.Name = "lblComments9"
        Me.lblComments9.Size = New System.Drawing.Size(239, 19)
        Me.lblComments9.TabIndex = 1
        Me.lblComments9.Tag = "9"
        Me.lblComments9.Text = "comments"
        '
        'lblTrack9
        '
        Me.lblTrack9.AllowDrop = True
        Me.lblTrack9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTrack9.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblTrack9.Location = New System.Drawing.Point(3, 3)
        Me.lblTrack9.Name = "lblTrack9"
        Me.lblTrack9.Size = New System.Drawing.Size(239, 19)
        Me.lblTrack9.TabIndex = 0
        Me.lblTrack9.Tag = "9"
        Me.lblTrack9.Text = "Track 9"
        '
        'pbTrack9
        '
        Me.pbTrack9.Location = New System.Drawing.Point(168, 490)
        Me.pbTrack9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pbTrack9.Name = "pbTrack9"
        Me.pbTrack9.Size = New System.Drawing.Size(48, 48)
        Me.pbTrack9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbTrack9.TabIndex = 83
        Me.pbTrack9.TabStop = False
        '
        'tmrClock
        '
        Me.tmrClock.Interval = 1000
        '
        'panelFXlogo
        '
        Me.panelFXlogo.BackColor = System.Drawing.Color.Transparent
        Me.panelFXlogo.BackgroundImage = CType(resources.GetObject("panelFXlogo.BackgroundImage"), System.Drawing.Image)
        Me.panelFXlogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelFXlogo.Location = New System.Drawing.Point(763, 44)
        Me.panelFXlogo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.panelFXlogo.Name = "panelFXlogo"
        Me.panelFXlogo.Size = New System.Drawing.Size(104, 48)
        Me.panelFXlogo.TabIndex = 99
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Location = New System.Drawing.Point(649, 117)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.iGridFX)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.iGridHistory)
        Me.SplitContainer1.Size = New System.Drawing.Size(241, 270)
        Me.SplitContainer1.SplitterDistance = 116
        Me.SplitContainer1.TabIndex = 100
        '
        'iGridFX
        '
        Me.iGridFX.Appearance = TenTec.Windows.iGridLib.iGControlPaintAppearance.StyleXP2003
        Me.iGridFX.BackColor = System.Drawing.Color.Black
        Me.iGridFX.BorderStyle = TenTec.Windows.iGridLib.iGBorderStyle.Skinned3D
        Me.iGridFX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.iGridFX.ForeColor = System.Drawing.Color.DodgerBlue
        Me.iGridFX.Header.Height = 21
        Me.iGridFX.Location = New System.Drawing.Point(0, 0)
        Me.iGridFX.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.iGridFX.Name = "iGridFX"
        Me.iGridFX.Size = New System.Drawing.Size(241, 116)
        Me.iGridFX.TabIndex = 1
        Me.iGridFX.TreeCol = Nothing
        Me.iGridFX.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'iGridHistory
        '
        Me.iGridHistory.Appearance = TenTec.Windows.iGridLib.iGControlPaintAppearance.StyleXP2003
        Me.iGridHistory.BackColor = System.Drawing.Color.Black
        Me.iGridHistory.BorderStyle = TenTec.Windows.iGridLib.iGBorderStyle.Skinned3D
        Me.iGridHistory.CellCtrlForeColor = System.Drawing.Color.DodgerBlue
        Me.iGridHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.iGridHistory.ForeColor = System.Drawing.Color.DodgerBlue
        Me.iGridHistory.Header.Height = 21
        Me.iGridHistory.Location = New System.Drawing.Point(0, 0)
        Me.iGridHistory.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.iGridHistory.Name = "iGridHistory"
        Me.iGridHistory.SelCellsForeColorNoFocus = System.Drawing.Color.DodgerBlue
        Me.iGridHistory.Size = New System.Drawing.Size(241, 150)
        Me.iGridHistory.TabIndex = 0
        Me.iGridHistory.TreeCol = Nothing
        Me.iGridHistory.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'panelDJLogo
        '
        Me.panelDJLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelDJLogo.Location = New System.Drawing.Point(649, 388)
        Me.panelDJLogo.Name = "panelDJLogo"
        Me.panelDJLogo.Size = New System.Drawing.Size(241, 150)
        Me.panelDJLogo.TabIndex = 101
        '
        'panelButtons
        '
        Me.panelButtons.Controls.Add(Me.Button9)
        Me.panelButtons.Controls.Add(Me.Button8)
        Me.panelButtons.Controls.Add(Me.Button7)
        Me.panelButtons.Controls.Add(Me.Button6)
        Me.panelButtons.Controls.Add(Me.Button5)
        Me.panelButtons.Controls.Add(Me.Button4)
        Me.panelButtons.Controls.Add(Me.Button3)
        Me.panelButtons.Controls.Add(Me.Button2)
        Me.panelButtons.Controls.Add(Me.Button1)
        Me.panelButtons.Controls.Add(Me.Button0)
        Me.panelButtons.Location = New System.Drawing.Point(223, 40)
        Me.panelButtons.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.panelButtons.Name = "panelButtons"
        Me.panelButtons.Size = New System.Drawing.Size(53, 498)
        Me.panelButtons.TabIndex = 102
        '
        'Button9
        '
        Me.Button9.AcceptsFocus = False
        Me.Button9.AllowDrop = True
        Appearance117.BackColor = System.Drawing.Color.Silver
        Appearance117.BackColor2 = System.Drawing.Color.White
        Appearance117.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance117.Image = "9_cold.png"
        Appearance117.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance117.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button9.Appearance = Appearance117
        Me.Button9.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ImageList = Me.ImageList32
        Me.Button9.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button9.Location = New System.Drawing.Point(1, 450)
        Me.Button9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button9.Name = "Button9"
        Appearance118.Image = "9_hot.png"
        Me.Button9.PressedAppearance = Appearance118
        Me.Button9.ShowFocusRect = False
        Me.Button9.Size = New System.Drawing.Size(48, 48)
        Me.Button9.TabIndex = 95
        Me.Button9.Tag = "9"
        Me.Button9.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button8
        '
        Me.Button8.AcceptsFocus = False
        Me.Button8.AllowDrop = True
        Appearance91.BackColor = System.Drawing.Color.Silver
        Appearance91.BackColor2 = System.Drawing.Color.White
        Appearance91.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance91.Image = "8_cold.png"
        Appearance91.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance91.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button8.Appearance = Appearance91
        Me.Button8.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ImageList = Me.ImageList32
        Me.Button8.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button8.Location = New System.Drawing.Point(1, 400)
        Me.Button8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button8.Name = "Button8"
        Appearance92.Image = "8_hot.png"
        Me.Button8.PressedAppearance = Appearance92
        Me.Button8.ShowFocusRect = False
        Me.Button8.Size = New System.Drawing.Size(48, 48)
        Me.Button8.TabIndex = 94
        Me.Button8.Tag = "8"
        Me.Button8.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button7
        '
        Me.Button7.AcceptsFocus = False
        Me.Button7.AllowDrop = True
        Appearance109.BackColor = System.Drawing.Color.Silver
        Appearance109.BackColor2 = System.Drawing.Color.White
        Appearance109.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance109.Image = "7_cold.png"
        Appearance109.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance109.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button7.Appearance = Appearance109
        Me.Button7.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ImageList = Me.ImageList32
        Me.Button7.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button7.Location = New System.Drawing.Point(1, 350)
        Me.Button7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button7.Name = "Button7"
        Appearance53.Image = "7_hot.png"
        Me.Button7.PressedAppearance = Appearance53
        Me.Button7.ShowFocusRect = False
        Me.Button7.Size = New System.Drawing.Size(48, 48)
        Me.Button7.TabIndex = 93
        Me.Button7.Tag = "7"
        Me.Button7.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button6
        '
        Me.Button6.AcceptsFocus = False
        Me.Button6.AllowDrop = True
        Appearance105.BackColor = System.Drawing.Color.Silver
        Appearance105.BackColor2 = System.Drawing.Color.White
        Appearance105.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance105.Image = "6_cold.png"
        Appearance105.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance105.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button6.Appearance = Appearance105
        Me.Button6.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ImageList = Me.ImageList32
        Me.Button6.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button6.Location = New System.Drawing.Point(1, 300)
        Me.Button6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button6.Name = "Button6"
        Appearance107.Image = "6_hot.png"
        Me.Button6.PressedAppearance = Appearance107
        Me.Button6.ShowFocusRect = False
        Me.Button6.Size = New System.Drawing.Size(48, 48)
        Me.Button6.TabIndex = 92
        Me.Button6.Tag = "6"
        Me.Button6.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button5
        '
        Me.Button5.AcceptsFocus = False
        Me.Button5.AllowDrop = True
        Appearance101.BackColor = System.Drawing.Color.Silver
        Appearance101.BackColor2 = System.Drawing.Color.White
        Appearance101.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance101.Image = "5_cold.png"
        Appearance101.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance101.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button5.Appearance = Appearance101
        Me.Button5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ImageList = Me.ImageList32
        Me.Button5.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button5.Location = New System.Drawing.Point(1, 250)
        Me.Button5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button5.Name = "Button5"
        Appearance103.Image = "5_hot.png"
        Me.Button5.PressedAppearance = Appearance103
        Me.Button5.ShowFocusRect = False
        Me.Button5.Size = New System.Drawing.Size(48, 48)
        Me.Button5.TabIndex = 91
        Me.Button5.Tag = "5"
        Me.Button5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button4
        '
        Me.Button4.AcceptsFocus = False
        Me.Button4.AllowDrop = True
        Appearance97.BackColor = System.Drawing.Color.Silver
        Appearance97.BackColor2 = System.Drawing.Color.White
        Appearance97.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance97.Image = "4_cold.png"
        Appearance97.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance97.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button4.Appearance = Appearance97
        Me.Button4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ImageList = Me.ImageList32
        Me.Button4.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button4.Location = New System.Drawing.Point(1, 200)
        Me.Button4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button4.Name = "Button4"
        Appearance99.Image = "4_hot.png"
        Me.Button4.PressedAppearance = Appearance99
        Me.Button4.ShowFocusRect = False
        Me.Button4.Size = New System.Drawing.Size(48, 48)
        Me.Button4.TabIndex = 90
        Me.Button4.Tag = "4"
        Me.Button4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button3
        '
        Me.Button3.AcceptsFocus = False
        Me.Button3.AllowDrop = True
        Appearance93.BackColor = System.Drawing.Color.Silver
        Appearance93.BackColor2 = System.Drawing.Color.White
        Appearance93.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance93.Image = "3_cold.png"
        Appearance93.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance93.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button3.Appearance = Appearance93
        Me.Button3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ImageList = Me.ImageList32
        Me.Button3.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button3.Location = New System.Drawing.Point(1, 150)
        Me.Button3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button3.Name = "Button3"
        Appearance95.Image = "3_hot.png"
        Me.Button3.PressedAppearance = Appearance95
        Me.Button3.ShowFocusRect = False
        Me.Button3.Size = New System.Drawing.Size(48, 48)
        Me.Button3.TabIndex = 89
        Me.Button3.Tag = "3"
        Me.Button3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button2
        '
        Me.Button2.AcceptsFocus = False
        Me.Button2.AllowDrop = True
        Appearance41.BackColor = System.Drawing.Color.Silver
        Appearance41.BackColor2 = System.Drawing.Color.White
        Appearance41.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance41.Image = "2_cold.png"
        Appearance41.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance41.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button2.Appearance = Appearance41
        Me.Button2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ImageList = Me.ImageList32
        Me.Button2.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button2.Location = New System.Drawing.Point(1, 100)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button2.Name = "Button2"
        Appearance42.Image = "2_hot.png"
        Me.Button2.PressedAppearance = Appearance42
        Me.Button2.ShowFocusRect = False
        Me.Button2.Size = New System.Drawing.Size(48, 48)
        Me.Button2.TabIndex = 88
        Me.Button2.Tag = "2"
        Me.Button2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button1
        '
        Me.Button1.AcceptsFocus = False
        Me.Button1.AllowDrop = True
        Appearance113.BackColor = System.Drawing.Color.Silver
        Appearance113.BackColor2 = System.Drawing.Color.White
        Appearance113.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance113.Image = "1_cold.png"
        Appearance113.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance113.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button1.Appearance = Appearance113
        Me.Button1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ImageList = Me.ImageList32
        Me.Button1.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button1.Location = New System.Drawing.Point(1, 50)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button1.Name = "Button1"
        Appearance114.Image = "1_hot.png"
        Me.Button1.PressedAppearance = Appearance114
        Me.Button1.ShowFocusRect = False
        Me.Button1.Size = New System.Drawing.Size(48, 48)
        Me.Button1.TabIndex = 87
        Me.Button1.Tag = "1"
        Me.Button1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Button0
        '
        Me.Button0.AcceptsFocus = False
        Me.Button0.AllowDrop = True
        Appearance111.BackColor = System.Drawing.Color.Silver
        Appearance111.BackColor2 = System.Drawing.Color.White
        Appearance111.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance111.Image = "0_cold.png"
        Appearance111.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance111.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Button0.Appearance = Appearance111
        Me.Button0.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Button0.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button0.ImageList = Me.ImageList32
        Me.Button0.ImageSize = New System.Drawing.Size(32, 32)
        Me.Button0.Location = New System.Drawing.Point(1, 0)
        Me.Button0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Button0.Name = "Button0"
        Appearance112.Image = "0_hot.png"
        Me.Button0.PressedAppearance = Appearance112
        Me.Button0.ShowFocusRect = False
        Me.Button0.Size = New System.Drawing.Size(48, 48)
        Me.Button0.TabIndex = 86
        Me.Button0.Tag = "0"
        Me.Button0.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'panelStops
        '
        Me.panelStops.Controls.Add(Me.Stop9)
        Me.panelStops.Controls.Add(Me.Stop8)
        Me.panelStops.Controls.Add(Me.Stop7)
        Me.panelStops.Controls.Add(Me.Stop6)
        Me.panelStops.Controls.Add(Me.Stop5)
        Me.panelStops.Controls.Add(Me.Stop4)
        Me.panelStops.Controls.Add(Me.Stop3)
        Me.panelStops.Controls.Add(Me.Stop2)
        Me.panelStops.Controls.Add(Me.Stop1)
        Me.panelStops.Controls.Add(Me.Stop0)
        Me.panelStops.Location = New System.Drawing.Point(275, 40)
        Me.panelStops.Name = "panelStops"
        Me.panelStops.Size = New System.Drawing.Size(50, 500)
        Me.panelStops.TabIndex = 104
        '
        'Stop9
        '
        Me.Stop9.AcceptsFocus = False
        Appearance26.BackColor = System.Drawing.Color.Silver
        Appearance26.BackColor2 = System.Drawing.Color.White
        Appearance26.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance26.Image = "stop32.png"
        Appearance26.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance26.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop9.Appearance = Appearance26
        Me.Stop9.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop9.ImageList = Me.ImageListStop
        Me.Stop9.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop9.Location = New System.Drawing.Point(1, 450)
        Me.Stop9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop9.Name = "Stop9"
        Appearance27.Image = "stop32_hot.png"
        Me.Stop9.PressedAppearance = Appearance27
        Me.Stop9.ShowFocusRect = False
        Me.Stop9.Size = New System.Drawing.Size(48, 48)
        Me.Stop9.TabIndex = 116
        Me.Stop9.TabStop = False
        Me.Stop9.Tag = "9"
        Me.Stop9.UseMnemonic = False
        Me.Stop9.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Stop8
        '
        Me.Stop8.AcceptsFocus = False
        Appearance28.BackColor = System.Drawing.Color.Silver
        Appearance28.BackColor2 = System.Drawing.Color.White
        Appearance28.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance28.Image = "stop32.png"
        Appearance28.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance28.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop8.Appearance = Appearance28
        Me.Stop8.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop8.ImageList = Me.ImageListStop
        Me.Stop8.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop8.Location = New System.Drawing.Point(1, 400)
        Me.Stop8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop8.Name = "Stop8"
        Appearance94.Image = "stop32_hot.png"
        Me.Stop8.PressedAppearance = Appearance94
        Me.Stop8.ShowFocusRect = False
        Me.Stop8.Size = New System.Drawing.Size(48, 48)
        Me.Stop8.TabIndex = 115
        Me.Stop8.TabStop = False
        Me.Stop8.Tag = "8"
        Me.Stop8.UseMnemonic = False
        Me.Stop8.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Stop7
        '
        Me.Stop7.AcceptsFocus = False
        Appearance73.BackColor = System.Drawing.Color.Silver
        Appearance73.BackColor2 = System.Drawing.Color.White
        Appearance73.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance73.Image = "stop32.png"
        Appearance73.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance73.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop7.Appearance = Appearance73
        Me.Stop7.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop7.ImageList = Me.ImageListStop
        Me.Stop7.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop7.Location = New System.Drawing.Point(1, 350)
        Me.Stop7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop7.Name = "Stop7"
        Appearance36.Image = "stop32_hot.png"
        Me.Stop7.PressedAppearance = Appearance36
        Me.Stop7.ShowFocusRect = False
        Me.Stop7.Size = New System.Drawing.Size(48, 48)
        Me.Stop7.TabIndex = 114
        Me.Stop7.TabStop = False
        Me.Stop7.Tag = "7"
        Me.Stop7.UseMnemonic = False
        Me.Stop7.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Stop6
        '
        Me.Stop6.AcceptsFocus = False
        Appearance71.BackColor = System.Drawing.Color.Silver
        Appearance71.BackColor2 = System.Drawing.Color.White
        Appearance71.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance71.Image = "stop32.png"
        Appearance71.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance71.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop6.Appearance = Appearance71
        Me.Stop6.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop6.ImageList = Me.ImageListStop
        Me.Stop6.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop6.Location = New System.Drawing.Point(1, 300)
        Me.Stop6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop6.Name = "Stop6"
        Appearance74.Image = "stop32_hot.png"
        Me.Stop6.PressedAppearance = Appearance74
        Me.Stop6.ShowFocusRect = False
        Me.Stop6.Size = New System.Drawing.Size(48, 48)
        Me.Stop6.TabIndex = 113
        Me.Stop6.TabStop = False
        Me.Stop6.Tag = "6"
        Me.Stop6.UseMnemonic = False
        Me.Stop6.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Stop5
        '
        Me.Stop5.AcceptsFocus = False
        Appearance96.BackColor = System.Drawing.Color.Silver
        Appearance96.BackColor2 = System.Drawing.Color.White
        Appearance96.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance96.Image = "stop32.png"
        Appearance96.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance96.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop5.Appearance = Appearance96
        Me.Stop5.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop5.ImageList = Me.ImageListStop
        Me.Stop5.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop5.Location = New System.Drawing.Point(1, 250)
        Me.Stop5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop5.Name = "Stop5"
        Appearance75.Image = "stop32_hot.png"
        Me.Stop5.PressedAppearance = Appearance75
        Me.Stop5.ShowFocusRect = False
        Me.Stop5.Size = New System.Drawing.Size(48, 48)
        Me.Stop5.TabIndex = 112
        Me.Stop5.TabStop = False
        Me.Stop5.Tag = "5"
        Me.Stop5.UseMnemonic = False
        Me.Stop5.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Stop4
        '
        Me.Stop4.AcceptsFocus = False
        Appearance98.BackColor = System.Drawing.Color.Silver
        Appearance98.BackColor2 = System.Drawing.Color.White
        Appearance98.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance98.Image = "stop32.png"
        Appearance98.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance98.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop4.Appearance = Appearance98
        Me.Stop4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop4.ImageList = Me.ImageListStop
        Me.Stop4.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop4.Location = New System.Drawing.Point(1, 200)
        Me.Stop4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop4.Name = "Stop4"
        Appearance76.Image = "stop32_hot.png"
        Me.Stop4.PressedAppearance = Appearance76
        Me.Stop4.ShowFocusRect = False
        Me.Stop4.Size = New System.Drawing.Size(48, 48)
        Me.Stop4.TabIndex = 111
        Me.Stop4.TabStop = False
        Me.Stop4.Tag = "4"
        Me.Stop4.UseMnemonic = False
        Me.Stop4.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Stop3
        '
        Me.Stop3.AcceptsFocus = False
        Appearance100.BackColor = System.Drawing.Color.Silver
        Appearance100.BackColor2 = System.Drawing.Color.White
        Appearance100.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance100.Image = "stop32.png"
        Appearance100.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance100.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop3.Appearance = Appearance100
        Me.Stop3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop3.ImageList = Me.ImageListStop
        Me.Stop3.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop3.Location = New System.Drawing.Point(1, 150)
        Me.Stop3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop3.Name = "Stop3"
        Appearance77.Image = "stop32_hot.png"
        Me.Stop3.PressedAppearance = Appearance77
        Me.Stop3.ShowFocusRect = False
        Me.Stop3.Size = New System.Drawing.Size(48, 48)
        Me.Stop3.TabIndex = 110
        Me.Stop3.TabStop = False
        Me.Stop3.Tag = "3"
        Me.Stop3.UseMnemonic = False
        Me.Stop3.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Stop2
        '
        Me.Stop2.AcceptsFocus = False
        Appearance102.BackColor = System.Drawing.Color.Silver
        Appearance102.BackColor2 = System.Drawing.Color.White
        Appearance102.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance102.Image = "stop32.png"
        Appearance102.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance102.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop2.Appearance = Appearance102
        Me.Stop2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop2.ImageList = Me.ImageListStop
        Me.Stop2.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop2.Location = New System.Drawing.Point(1, 100)
        Me.Stop2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop2.Name = "Stop2"
        Appearance78.Image = "stop32_hot.png"
        Me.Stop2.PressedAppearance = Appearance78
        Me.Stop2.ShowFocusRect = False
        Me.Stop2.Size = New System.Drawing.Size(48, 48)
        Me.Stop2.TabIndex = 109
        Me.Stop2.TabStop = False
        Me.Stop2.Tag = "2"
        Me.Stop2.UseMnemonic = False
        Me.Stop2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Stop1
        '
        Me.Stop1.AcceptsFocus = False
        Appearance104.BackColor = System.Drawing.Color.Silver
        Appearance104.BackColor2 = System.Drawing.Color.White
        Appearance104.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance104.Image = "stop32.png"
        Appearance104.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance104.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop1.Appearance = Appearance104
        Me.Stop1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop1.ImageList = Me.ImageListStop
        Me.Stop1.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop1.Location = New System.Drawing.Point(1, 50)
        Me.Stop1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop1.Name = "Stop1"
        Appearance79.Image = "stop32_hot.png"
        Me.Stop1.PressedAppearance = Appearance79
        Me.Stop1.ShowFocusRect = False
        Me.Stop1.Size = New System.Drawing.Size(48, 48)
        Me.Stop1.TabIndex = 108
        Me.Stop1.TabStop = False
        Me.Stop1.Tag = "1"
        Me.Stop1.UseMnemonic = False
        Me.Stop1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'Stop0
        '
        Me.Stop0.AcceptsFocus = False
        Appearance106.BackColor = System.Drawing.Color.Silver
        Appearance106.BackColor2 = System.Drawing.Color.White
        Appearance106.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance106.Image = "stop32.png"
        Appearance106.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance106.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Stop0.Appearance = Appearance106
        Me.Stop0.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.Stop0.ImageList = Me.ImageListStop
        Me.Stop0.ImageSize = New System.Drawing.Size(32, 32)
        Me.Stop0.Location = New System.Drawing.Point(1, 0)
        Me.Stop0.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Stop0.Name = "Stop0"
        Appearance80.Image = "stop32_hot.png"
        Me.Stop0.PressedAppearance = Appearance80
        Me.Stop0.ShowFocusRect = False
        Me.Stop0.Size = New System.Drawing.Size(48, 48)
        Me.Stop0.TabIndex = 107
        Me.Stop0.TabStop = False
        Me.Stop0.Tag = "0"
        Me.Stop0.UseMnemonic = False
        Me.Stop0.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'AxABAX1
        '
        Me.AxABAX1.Enabled = True
        Me.AxABAX1.Location = New System.Drawing.Point(639, 47)
        Me.AxABAX1.Name = "AxABAX1"
        Me.AxABAX1.OcxState = CType(resources.GetObject("AxABAX1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxABAX1.Size = New System.Drawing.Size(56, 50)
        Me.AxABAX1.TabIndex = 105
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(894, 562)
        Me.Controls.Add(Me.AxABAX1)
        Me.Controls.Add(Me.panelStops)
        Me.Controls.Add(Me.panelButtons)
        Me.Controls.Add(Me.panelDJLogo)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.panelFXlogo)
        Me.Controls.Add(Me.pnlTrack9)
        Me.Controls.Add(Me.pbTrack9)
        Me.Controls.Add(Me.panelBank)
        Me.Controls.Add(Me.pnlTrack8)
        Me.Controls.Add(Me.pbTrack8)
        Me.Controls.Add(Me.pnlTrack7)
        Me.Controls.Add(Me.pbTrack7)
        Me.Controls.Add(Me.pnlTrack6)
        Me.Controls.Add(Me.pbTrack6)
        Me.Controls.Add(Me.pnlTrack5)
        Me.Controls.Add(Me.pbTrack5)
        Me.Controls.Add(Me.pnlTrack4)
        Me.Controls.Add(Me.pbTrack4)
        Me.Controls.Add(Me.pnlTrack3)
        Me.Controls.Add(Me.pbTrack3)
        Me.Controls.Add(Me.pnlTrack2)
        Me.Controls.Add(Me.pbTrack2)
        Me.Controls.Add(Me.pnlTrack1)
        Me.Controls.Add(Me.pbTrack1)
        Me.Controls.Add(Me.pnlAMPSlogo)
        Me.Controls.Add(Me.pnlTrack0)
        Me.Controls.Add(Me.pbTrack0)
        Me.Controls.Add(Me.panelSection)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(910, 600)
        Me.MinimumSize = New System.Drawing.Size(910, 600)
        Me.Name = "frmMain"
        Me.RightToLeftLayout = True
        Me.Text = "AMPSfx"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.panelBank.ResumeLayout(False)
        CType(Me.Bank9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bank8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bank7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bank6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bank5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bank4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bank3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bank2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bank1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bank0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelSection.ResumeLayout(False)
        CType(Me.Section9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Section8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Section7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Section6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Section5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Section4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Section3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Section2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Section1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Section0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack0.ResumeLayout(False)
        CType(Me.pbTrack0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack1.ResumeLayout(False)
        CType(Me.pbTrack1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack2.ResumeLayout(False)
        CType(Me.pbTrack2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack3.ResumeLayout(False)
        CType(Me.pbTrack3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack7.ResumeLayout(False)
        CType(Me.pbTrack7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack6.ResumeLayout(False)
        CType(Me.pbTrack6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack5.ResumeLayout(False)
        CType(Me.pbTrack5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack4.ResumeLayout(False)
        CType(Me.pbTrack4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack8.ResumeLayout(False)
        CType(Me.pbTrack8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTrack9.ResumeLayout(False)
        CType(Me.pbTrack9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.iGridFX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iGridHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelButtons.ResumeLayout(False)
        Me.panelStops.ResumeLayout(False)
        CType(Me.AxABAX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
