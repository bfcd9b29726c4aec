Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("No filters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileDataSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileDataClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileDataScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileDataAnalyze = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileDataValidate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRemoveDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewToolBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTool0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTool1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTool2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSideBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewColGroups = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWinRTL = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsTagScan = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsValidate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsBulk = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpShowHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpShowBulkHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sbDatabaseType = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbBusy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.sbText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panelTopMain = New System.Windows.Forms.Panel()
        Me.pnlTableTop = New System.Windows.Forms.TableLayoutPanel()
        Me.lblAnywhere = New System.Windows.Forms.Label()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtAnywhere = New System.Windows.Forms.TextBox()
        Me.btnSearchReset = New Infragistics.Win.Misc.UltraButton()
        Me.cmdClearAnywhere = New Infragistics.Win.Misc.UltraButton()
        Me.cmdClearAlbum = New Infragistics.Win.Misc.UltraButton()
        Me.lblFilePath = New System.Windows.Forms.Label()
        Me.txtAlbum = New System.Windows.Forms.TextBox()
        Me.lblAlbum = New System.Windows.Forms.Label()
        Me.cmdClearArtist = New Infragistics.Win.Misc.UltraButton()
        Me.txtFilePath = New System.Windows.Forms.TextBox()
        Me.cmdClearTitle = New Infragistics.Win.Misc.UltraButton()
        Me.cmdClearFilePath = New Infragistics.Win.Misc.UltraButton()
        Me.txtArtist = New System.Windows.Forms.TextBox()
        Me.lblArtist = New System.Windows.Forms.Label()
        Me.cmdClearFileName = New Infragistics.Win.Misc.UltraButton()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.pnlDrag = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnFilterSet = New System.Windows.Forms.ToolStripButton()
        Me.btnFilterClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPlay = New System.Windows.Forms.ToolStripButton()
        Me.btnEdit = New System.Windows.Forms.ToolStripButton()
        Me.btnDetails = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSideShow = New System.Windows.Forms.ToolStripButton()
        Me.btnSideHide = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.TimerA = New System.Windows.Forms.Timer(Me.components)
        Me.IGrid1DefaultCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.IGrid1DefaultColHdrStyle = New TenTec.Windows.iGridLib.iGColHdrStyle(True)
        Me.IGrid1RowTextColCellStyle = New TenTec.Windows.iGridLib.iGCellStyle(True)
        Me.cmRClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PlayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.FileDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFilterAddArtistContains = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilterAddArtistIs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilterAddAlbumIs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFilterClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrRequests = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.rClickLibrary = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.rmnuCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.rmnuFilePath = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuFileName = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuFileExt = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuFileCreated = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuFIleModified = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuFileSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuFilePlayLength = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuFileFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuBitRate = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuChannels = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.rmnuid3TimeStamp = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3Tag = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3Title = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3Artist = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3Album = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3Track = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3Year = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3Genre = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3BPM = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3Comment = New System.Windows.Forms.ToolStripMenuItem()
        Me.rmnuid3Encoder = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraToolTips = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ImageListBusy = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ugMedia = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.ugFilePanel = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.btnFileEdit = New Infragistics.Win.Misc.UltraButton()
        Me.btnFileInfo = New Infragistics.Win.Misc.UltraButton()
        Me.chkAutoPreview = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cmdPreviewPlay = New Infragistics.Win.Misc.UltraButton()
        Me.txtFileInfo = New System.Windows.Forms.TextBox()
        Me.pnlSideSpacer = New System.Windows.Forms.Panel()
        Me.ugFileTag = New Infragistics.Win.Misc.UltraExpandableGroupBox()
        Me.ugTagPanel = New Infragistics.Win.Misc.UltraExpandableGroupBoxPanel()
        Me.lblCollection = New System.Windows.Forms.Label()
        Me.cmbCollection = New System.Windows.Forms.ComboBox()
        Me.chkLocked = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtTagComment = New System.Windows.Forms.TextBox()
        Me.lblTagComment = New System.Windows.Forms.Label()
        Me.txtTagYear = New System.Windows.Forms.TextBox()
        Me.lblTagYear = New System.Windows.Forms.Label()
        Me.txtTagAlbum = New System.Windows.Forms.TextBox()
        Me.lblTagAlbum = New System.Windows.Forms.Label()
        Me.lblTagLink = New System.Windows.Forms.LinkLabel()
        Me.txtTagArtist = New System.Windows.Forms.TextBox()
        Me.lblTagArtist = New System.Windows.Forms.Label()
        Me.txtTagTitle = New System.Windows.Forms.TextBox()
        Me.lblTagTitle = New System.Windows.Forms.Label()
        Me.pnlSideTop = New System.Windows.Forms.Panel()
        Me.uSplit1 = New Infragistics.Win.Misc.UltraSplitter()
        Me.iGridLibrary = New TenTec.Windows.iGridLib.iGrid()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.panelTopMain.SuspendLayout()
        Me.pnlTableTop.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.cmRClick.SuspendLayout()
        Me.rClickLibrary.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        CType(Me.ugMedia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugMedia.SuspendLayout()
        Me.ugFilePanel.SuspendLayout()
        CType(Me.chkAutoPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugFileTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugFileTag.SuspendLayout()
        Me.ugTagPanel.SuspendLayout()
        CType(Me.chkLocked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iGridLibrary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.WindowToolStripMenuItem, Me.mnuTools, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1031, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileDatabase, Me.ToolStripSeparator16, Me.ToolStripMenuItem3, Me.ToolStripSeparator9, Me.mnuFileExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'mnuFileDatabase
        '
        Me.mnuFileDatabase.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileDataSelect, Me.ToolStripSeparator10, Me.mnuFileDataClear})
        Me.mnuFileDatabase.Name = "mnuFileDatabase"
        Me.mnuFileDatabase.Size = New System.Drawing.Size(135, 22)
        Me.mnuFileDatabase.Text = "Database"
        '
        'mnuFileDataSelect
        '
        Me.mnuFileDataSelect.Name = "mnuFileDataSelect"
        Me.mnuFileDataSelect.Size = New System.Drawing.Size(255, 22)
        Me.mnuFileDataSelect.Text = "Select Media Database"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(252, 6)
        '
        'mnuFileDataClear
        '
        Me.mnuFileDataClear.Name = "mnuFileDataClear"
        Me.mnuFileDataClear.Size = New System.Drawing.Size(255, 22)
        Me.mnuFileDataClear.Text = "Clear tracks from current database"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(132, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileDataScan, Me.ToolStripSeparator17, Me.mnuFileDataAnalyze, Me.ToolStripSeparator19, Me.mnuFileDataValidate})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripMenuItem3.Text = "Track Tools"
        '
        'mnuFileDataScan
        '
        Me.mnuFileDataScan.Name = "mnuFileDataScan"
        Me.mnuFileDataScan.Size = New System.Drawing.Size(153, 22)
        Me.mnuFileDataScan.Text = "Media Scanner"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(150, 6)
        '
        'mnuFileDataAnalyze
        '
        Me.mnuFileDataAnalyze.Name = "mnuFileDataAnalyze"
        Me.mnuFileDataAnalyze.Size = New System.Drawing.Size(153, 22)
        Me.mnuFileDataAnalyze.Text = "Analyze Tracks"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(150, 6)
        '
        'mnuFileDataValidate
        '
        Me.mnuFileDataValidate.Name = "mnuFileDataValidate"
        Me.mnuFileDataValidate.Size = New System.Drawing.Size(153, 22)
        Me.mnuFileDataValidate.Text = "Validate Tracks"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(132, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(135, 22)
        Me.mnuFileExit.Text = "Exit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditRemove, Me.mnuEditRemoveDelete, Me.ToolStripSeparator3, Me.mnuEditEdit, Me.ToolStripSeparator12, Me.OptionsToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(39, 20)
        Me.ToolStripMenuItem1.Text = "Edit"
        '
        'mnuEditRemove
        '
        Me.mnuEditRemove.Name = "mnuEditRemove"
        Me.mnuEditRemove.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mnuEditRemove.Size = New System.Drawing.Size(312, 22)
        Me.mnuEditRemove.Text = "Remove Track"
        '
        'mnuEditRemoveDelete
        '
        Me.mnuEditRemoveDelete.Name = "mnuEditRemoveDelete"
        Me.mnuEditRemoveDelete.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.mnuEditRemoveDelete.Size = New System.Drawing.Size(312, 22)
        Me.mnuEditRemoveDelete.Text = "Remove Track and Delete File"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(309, 6)
        '
        'mnuEditEdit
        '
        Me.mnuEditEdit.Name = "mnuEditEdit"
        Me.mnuEditEdit.Size = New System.Drawing.Size(312, 22)
        Me.mnuEditEdit.Text = "Enable Editing"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(309, 6)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(312, 22)
        Me.OptionsToolStripMenuItem.Text = "Preferences"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewColumns, Me.ToolStripSeparator8, Me.mnuViewToolBar, Me.mnuViewSideBar, Me.ToolStripSeparator7, Me.mnuViewColGroups})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(44, 20)
        Me.ToolStripMenuItem2.Text = "View"
        '
        'mnuViewColumns
        '
        Me.mnuViewColumns.Name = "mnuViewColumns"
        Me.mnuViewColumns.Size = New System.Drawing.Size(202, 22)
        Me.mnuViewColumns.Text = "Select Visible Columns"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(199, 6)
        '
        'mnuViewToolBar
        '
        Me.mnuViewToolBar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewTool0, Me.mnuViewTool1, Me.mnuViewTool2})
        Me.mnuViewToolBar.Name = "mnuViewToolBar"
        Me.mnuViewToolBar.Size = New System.Drawing.Size(202, 22)
        Me.mnuViewToolBar.Text = "Toolbar"
        '
        'mnuViewTool0
        '
        Me.mnuViewTool0.Name = "mnuViewTool0"
        Me.mnuViewTool0.Size = New System.Drawing.Size(150, 22)
        Me.mnuViewTool0.Text = "Icons and Text"
        '
        'mnuViewTool1
        '
        Me.mnuViewTool1.Name = "mnuViewTool1"
        Me.mnuViewTool1.Size = New System.Drawing.Size(150, 22)
        Me.mnuViewTool1.Text = "Icons"
        '
        'mnuViewTool2
        '
        Me.mnuViewTool2.Name = "mnuViewTool2"
        Me.mnuViewTool2.Size = New System.Drawing.Size(150, 22)
        Me.mnuViewTool2.Text = "None"
        '
        'mnuViewSideBar
        '
        Me.mnuViewSideBar.Name = "mnuViewSideBar"
        Me.mnuViewSideBar.Size = New System.Drawing.Size(202, 22)
        Me.mnuViewSideBar.Text = "Show Sidebar"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(199, 6)
        '
        'mnuViewColGroups
        '
        Me.mnuViewColGroups.Name = "mnuViewColGroups"
        Me.mnuViewColGroups.Size = New System.Drawing.Size(202, 22)
        Me.mnuViewColGroups.Text = "Show Column Grouping"
        '
        'WindowToolStripMenuItem
        '
        Me.WindowToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWinRTL})
        Me.WindowToolStripMenuItem.Name = "WindowToolStripMenuItem"
        Me.WindowToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.WindowToolStripMenuItem.Text = "Window"
        '
        'mnuWinRTL
        '
        Me.mnuWinRTL.Name = "mnuWinRTL"
        Me.mnuWinRTL.Size = New System.Drawing.Size(139, 22)
        Me.mnuWinRTL.Text = "Right to Left"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsScan, Me.ToolStripSeparator2, Me.mnuToolsTagScan, Me.ToolStripSeparator18, Me.mnuToolsValidate, Me.ToolStripSeparator1, Me.mnuToolsBulk})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(48, 20)
        Me.mnuTools.Text = "Tools"
        '
        'mnuToolsScan
        '
        Me.mnuToolsScan.Name = "mnuToolsScan"
        Me.mnuToolsScan.Size = New System.Drawing.Size(179, 22)
        Me.mnuToolsScan.Text = "Media Scanner"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(176, 6)
        '
        'mnuToolsTagScan
        '
        Me.mnuToolsTagScan.Name = "mnuToolsTagScan"
        Me.mnuToolsTagScan.Size = New System.Drawing.Size(179, 22)
        Me.mnuToolsTagScan.Text = "Analyze Tracks"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(176, 6)
        '
        'mnuToolsValidate
        '
        Me.mnuToolsValidate.Name = "mnuToolsValidate"
        Me.mnuToolsValidate.Size = New System.Drawing.Size(179, 22)
        Me.mnuToolsValidate.Text = "Validate Tracks"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(176, 6)
        '
        'mnuToolsBulk
        '
        Me.mnuToolsBulk.Name = "mnuToolsBulk"
        Me.mnuToolsBulk.Size = New System.Drawing.Size(179, 22)
        Me.mnuToolsBulk.Text = "Bulk File Operations"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpShowHelp, Me.ToolStripSeparator20, Me.mnuHelpShowBulkHelp, Me.ToolStripSeparator22, Me.mnuHelpAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'mnuHelpShowHelp
        '
        Me.mnuHelpShowHelp.Name = "mnuHelpShowHelp"
        Me.mnuHelpShowHelp.Size = New System.Drawing.Size(239, 22)
        Me.mnuHelpShowHelp.Text = "Show Help Screen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(236, 6)
        '
        'mnuHelpShowBulkHelp
        '
        Me.mnuHelpShowBulkHelp.Name = "mnuHelpShowBulkHelp"
        Me.mnuHelpShowBulkHelp.Size = New System.Drawing.Size(239, 22)
        Me.mnuHelpShowBulkHelp.Text = "Show Bulk File Operations Help"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(236, 6)
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(239, 22)
        Me.mnuHelpAbout.Text = "About"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbDatabaseType, Me.sbBusy, Me.sbProgress, Me.sbText})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 590)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 10, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1031, 24)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sbDatabaseType
        '
        Me.sbDatabaseType.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.sbDatabaseType.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.sbDatabaseType.Name = "sbDatabaseType"
        Me.sbDatabaseType.Size = New System.Drawing.Size(73, 19)
        Me.sbDatabaseType.Text = "Access/SQL"
        '
        'sbBusy
        '
        Me.sbBusy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.sbBusy.Image = CType(resources.GetObject("sbBusy.Image"), System.Drawing.Image)
        Me.sbBusy.Name = "sbBusy"
        Me.sbBusy.Size = New System.Drawing.Size(16, 19)
        Me.sbBusy.Text = "ToolStripStatusLabel1"
        '
        'sbProgress
        '
        Me.sbProgress.Name = "sbProgress"
        Me.sbProgress.Size = New System.Drawing.Size(75, 18)
        '
        'sbText
        '
        Me.sbText.Name = "sbText"
        Me.sbText.Size = New System.Drawing.Size(0, 19)
        '
        'panelTopMain
        '
        Me.panelTopMain.BackColor = System.Drawing.SystemColors.ControlDark
        Me.panelTopMain.Controls.Add(Me.pnlTableTop)
        Me.panelTopMain.Controls.Add(Me.pnlDrag)
        Me.panelTopMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelTopMain.Location = New System.Drawing.Point(0, 24)
        Me.panelTopMain.Margin = New System.Windows.Forms.Padding(2)
        Me.panelTopMain.Name = "panelTopMain"
        Me.panelTopMain.Size = New System.Drawing.Size(1031, 83)
        Me.panelTopMain.TabIndex = 2
        '
        'pnlTableTop
        '
        Me.pnlTableTop.ColumnCount = 9
        Me.pnlTableTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
        Me.pnlTableTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.pnlTableTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.pnlTableTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 6.0!))
        Me.pnlTableTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 82.0!))
        Me.pnlTableTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.pnlTableTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.pnlTableTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 6.0!))
        Me.pnlTableTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.pnlTableTop.Controls.Add(Me.lblAnywhere, 0, 1)
        Me.pnlTableTop.Controls.Add(Me.lblFilter, 8, 5)
        Me.pnlTableTop.Controls.Add(Me.txtAnywhere, 1, 1)
        Me.pnlTableTop.Controls.Add(Me.btnSearchReset, 8, 1)
        Me.pnlTableTop.Controls.Add(Me.cmdClearAnywhere, 2, 1)
        Me.pnlTableTop.Controls.Add(Me.cmdClearAlbum, 6, 5)
        Me.pnlTableTop.Controls.Add(Me.lblFilePath, 0, 3)
        Me.pnlTableTop.Controls.Add(Me.txtAlbum, 5, 5)
        Me.pnlTableTop.Controls.Add(Me.lblAlbum, 4, 5)
        Me.pnlTableTop.Controls.Add(Me.cmdClearArtist, 6, 3)
        Me.pnlTableTop.Controls.Add(Me.txtFilePath, 1, 3)
        Me.pnlTableTop.Controls.Add(Me.cmdClearTitle, 6, 1)
        Me.pnlTableTop.Controls.Add(Me.cmdClearFilePath, 2, 3)
        Me.pnlTableTop.Controls.Add(Me.txtArtist, 5, 3)
        Me.pnlTableTop.Controls.Add(Me.lblArtist, 4, 3)
        Me.pnlTableTop.Controls.Add(Me.cmdClearFileName, 2, 5)
        Me.pnlTableTop.Controls.Add(Me.lblFileName, 0, 5)
        Me.pnlTableTop.Controls.Add(Me.txtFileName, 1, 5)
        Me.pnlTableTop.Controls.Add(Me.lblTitle, 4, 1)
        Me.pnlTableTop.Controls.Add(Me.txtTitle, 5, 1)
        Me.pnlTableTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTableTop.Location = New System.Drawing.Point(48, 0)
        Me.pnlTableTop.Name = "pnlTableTop"
        Me.pnlTableTop.RowCount = 6
        Me.pnlTableTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.pnlTableTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.pnlTableTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.pnlTableTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.pnlTableTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 2.0!))
        Me.pnlTableTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.pnlTableTop.Size = New System.Drawing.Size(983, 83)
        Me.pnlTableTop.TabIndex = 34
        '
        'lblAnywhere
        '
        Me.lblAnywhere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAnywhere.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblAnywhere.Location = New System.Drawing.Point(1, 4)
        Me.lblAnywhere.Margin = New System.Windows.Forms.Padding(1)
        Me.lblAnywhere.Name = "lblAnywhere"
        Me.lblAnywhere.Size = New System.Drawing.Size(80, 21)
        Me.lblAnywhere.TabIndex = 21
        Me.lblAnywhere.Text = "Any"
        Me.lblAnywhere.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFilter
        '
        Me.lblFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFilter.Location = New System.Drawing.Point(493, 54)
        Me.lblFilter.Margin = New System.Windows.Forms.Padding(1)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(80, 21)
        Me.lblFilter.TabIndex = 33
        Me.lblFilter.Text = "No filter"
        Me.lblFilter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo1.ToolTipText = "No filters"
        Me.UltraToolTips.SetUltraToolTip(Me.lblFilter, UltraToolTipInfo1)
        '
        'txtAnywhere
        '
        Me.txtAnywhere.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAnywhere.Location = New System.Drawing.Point(82, 4)
        Me.txtAnywhere.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtAnywhere.Name = "txtAnywhere"
        Me.txtAnywhere.Size = New System.Drawing.Size(130, 21)
        Me.txtAnywhere.TabIndex = 0
        '
        'btnSearchReset
        '
        Me.btnSearchReset.AcceptsFocus = False
        Appearance8.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance8.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnSearchReset.Appearance = Appearance8
        Me.btnSearchReset.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnSearchReset.Location = New System.Drawing.Point(493, 4)
        Me.btnSearchReset.Margin = New System.Windows.Forms.Padding(1)
        Me.btnSearchReset.Name = "btnSearchReset"
        Me.btnSearchReset.ShowFocusRect = False
        Me.btnSearchReset.ShowOutline = False
        Me.btnSearchReset.Size = New System.Drawing.Size(80, 21)
        Me.btnSearchReset.TabIndex = 32
        Me.btnSearchReset.Text = "Clear All"
        Me.btnSearchReset.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.btnSearchReset.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdClearAnywhere
        '
        Me.cmdClearAnywhere.AcceptsFocus = False
        Appearance9.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        Appearance9.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance9.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdClearAnywhere.Appearance = Appearance9
        Me.cmdClearAnywhere.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.cmdClearAnywhere.Location = New System.Drawing.Point(212, 4)
        Me.cmdClearAnywhere.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.cmdClearAnywhere.Name = "cmdClearAnywhere"
        Me.cmdClearAnywhere.ShowFocusRect = False
        Me.cmdClearAnywhere.ShowOutline = False
        Me.cmdClearAnywhere.Size = New System.Drawing.Size(21, 21)
        Me.cmdClearAnywhere.TabIndex = 26
        Me.cmdClearAnywhere.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdClearAnywhere.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdClearAlbum
        '
        Me.cmdClearAlbum.AcceptsFocus = False
        Appearance10.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        Appearance10.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance10.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdClearAlbum.Appearance = Appearance10
        Me.cmdClearAlbum.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.cmdClearAlbum.Location = New System.Drawing.Point(458, 54)
        Me.cmdClearAlbum.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.cmdClearAlbum.Name = "cmdClearAlbum"
        Me.cmdClearAlbum.ShowFocusRect = False
        Me.cmdClearAlbum.ShowOutline = False
        Me.cmdClearAlbum.Size = New System.Drawing.Size(21, 21)
        Me.cmdClearAlbum.TabIndex = 31
        Me.cmdClearAlbum.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdClearAlbum.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lblFilePath
        '
        Me.lblFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFilePath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFilePath.Location = New System.Drawing.Point(1, 29)
        Me.lblFilePath.Margin = New System.Windows.Forms.Padding(1)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(80, 21)
        Me.lblFilePath.TabIndex = 25
        Me.lblFilePath.Text = "Path"
        Me.lblFilePath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAlbum
        '
        Me.txtAlbum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAlbum.Location = New System.Drawing.Point(328, 54)
        Me.txtAlbum.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtAlbum.Name = "txtAlbum"
        Me.txtAlbum.Size = New System.Drawing.Size(130, 21)
        Me.txtAlbum.TabIndex = 5
        '
        'lblAlbum
        '
        Me.lblAlbum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAlbum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblAlbum.Location = New System.Drawing.Point(247, 54)
        Me.lblAlbum.Margin = New System.Windows.Forms.Padding(1)
        Me.lblAlbum.Name = "lblAlbum"
        Me.lblAlbum.Size = New System.Drawing.Size(80, 21)
        Me.lblAlbum.TabIndex = 23
        Me.lblAlbum.Text = "Album"
        Me.lblAlbum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdClearArtist
        '
        Me.cmdClearArtist.AcceptsFocus = False
        Appearance11.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        Appearance11.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance11.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdClearArtist.Appearance = Appearance11
        Me.cmdClearArtist.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.cmdClearArtist.Location = New System.Drawing.Point(458, 29)
        Me.cmdClearArtist.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.cmdClearArtist.Name = "cmdClearArtist"
        Me.cmdClearArtist.ShowFocusRect = False
        Me.cmdClearArtist.ShowOutline = False
        Me.cmdClearArtist.Size = New System.Drawing.Size(21, 21)
        Me.cmdClearArtist.TabIndex = 30
        Me.cmdClearArtist.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdClearArtist.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtFilePath
        '
        Me.txtFilePath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFilePath.Location = New System.Drawing.Point(82, 29)
        Me.txtFilePath.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.Size = New System.Drawing.Size(130, 21)
        Me.txtFilePath.TabIndex = 1
        '
        'cmdClearTitle
        '
        Me.cmdClearTitle.AcceptsFocus = False
        Appearance12.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Appearance12.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance12.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdClearTitle.Appearance = Appearance12
        Me.cmdClearTitle.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.cmdClearTitle.Location = New System.Drawing.Point(458, 4)
        Me.cmdClearTitle.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.cmdClearTitle.Name = "cmdClearTitle"
        Me.cmdClearTitle.ShowFocusRect = False
        Me.cmdClearTitle.ShowOutline = False
        Me.cmdClearTitle.Size = New System.Drawing.Size(21, 21)
        Me.cmdClearTitle.TabIndex = 29
        Me.cmdClearTitle.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdClearTitle.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmdClearFilePath
        '
        Me.cmdClearFilePath.AcceptsFocus = False
        Appearance13.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        Appearance13.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance13.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdClearFilePath.Appearance = Appearance13
        Me.cmdClearFilePath.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.cmdClearFilePath.Location = New System.Drawing.Point(212, 29)
        Me.cmdClearFilePath.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.cmdClearFilePath.Name = "cmdClearFilePath"
        Me.cmdClearFilePath.ShowFocusRect = False
        Me.cmdClearFilePath.ShowOutline = False
        Me.cmdClearFilePath.Size = New System.Drawing.Size(21, 21)
        Me.cmdClearFilePath.TabIndex = 27
        Me.cmdClearFilePath.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdClearFilePath.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtArtist
        '
        Me.txtArtist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtArtist.Location = New System.Drawing.Point(328, 29)
        Me.txtArtist.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtArtist.Name = "txtArtist"
        Me.txtArtist.Size = New System.Drawing.Size(130, 21)
        Me.txtArtist.TabIndex = 4
        '
        'lblArtist
        '
        Me.lblArtist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblArtist.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblArtist.Location = New System.Drawing.Point(247, 29)
        Me.lblArtist.Margin = New System.Windows.Forms.Padding(1)
        Me.lblArtist.Name = "lblArtist"
        Me.lblArtist.Size = New System.Drawing.Size(80, 21)
        Me.lblArtist.TabIndex = 19
        Me.lblArtist.Text = "Artist"
        Me.lblArtist.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdClearFileName
        '
        Me.cmdClearFileName.AcceptsFocus = False
        Appearance1.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdClearFileName.Appearance = Appearance1
        Me.cmdClearFileName.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.cmdClearFileName.Location = New System.Drawing.Point(212, 54)
        Me.cmdClearFileName.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.cmdClearFileName.Name = "cmdClearFileName"
        Me.cmdClearFileName.ShowFocusRect = False
        Me.cmdClearFileName.ShowOutline = False
        Me.cmdClearFileName.Size = New System.Drawing.Size(21, 21)
        Me.cmdClearFileName.TabIndex = 28
        Me.cmdClearFileName.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmdClearFileName.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lblFileName
        '
        Me.lblFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFileName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFileName.Location = New System.Drawing.Point(1, 54)
        Me.lblFileName.Margin = New System.Windows.Forms.Padding(1)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(80, 21)
        Me.lblFileName.TabIndex = 17
        Me.lblFileName.Text = "Filename "
        Me.lblFileName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFileName
        '
        Me.txtFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFileName.Location = New System.Drawing.Point(82, 54)
        Me.txtFileName.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(130, 21)
        Me.txtFileName.TabIndex = 2
        '
        'lblTitle
        '
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTitle.Location = New System.Drawing.Point(247, 4)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(1)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(80, 21)
        Me.lblTitle.TabIndex = 18
        Me.lblTitle.Text = "Title"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTitle
        '
        Me.txtTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTitle.Location = New System.Drawing.Point(328, 4)
        Me.txtTitle.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(130, 21)
        Me.txtTitle.TabIndex = 3
        '
        'pnlDrag
        '
        Me.pnlDrag.BackgroundImage = CType(resources.GetObject("pnlDrag.BackgroundImage"), System.Drawing.Image)
        Me.pnlDrag.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlDrag.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDrag.Location = New System.Drawing.Point(0, 0)
        Me.pnlDrag.Name = "pnlDrag"
        Me.pnlDrag.Size = New System.Drawing.Size(48, 83)
        Me.pnlDrag.TabIndex = 12
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnFilterSet, Me.btnFilterClear, Me.ToolStripSeparator5, Me.btnPlay, Me.btnEdit, Me.btnDetails, Me.ToolStripSeparator4, Me.btnSideShow, Me.btnSideHide, Me.ToolStripSeparator11})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 107)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1031, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnFilterSet
        '
        Me.btnFilterSet.Image = CType(resources.GetObject("btnFilterSet.Image"), System.Drawing.Image)
        Me.btnFilterSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFilterSet.Name = "btnFilterSet"
        Me.btnFilterSet.Size = New System.Drawing.Size(77, 22)
        Me.btnFilterSet.Text = "Set Filters"
        '
        'btnFilterClear
        '
        Me.btnFilterClear.Image = CType(resources.GetObject("btnFilterClear.Image"), System.Drawing.Image)
        Me.btnFilterClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFilterClear.Name = "btnFilterClear"
        Me.btnFilterClear.Size = New System.Drawing.Size(104, 22)
        Me.btnFilterClear.Text = "Remove Filters"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btnPlay
        '
        Me.btnPlay.Image = CType(resources.GetObject("btnPlay.Image"), System.Drawing.Image)
        Me.btnPlay.ImageTransparentColor = System.Drawing.Color.White
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(100, 22)
        Me.btnPlay.Text = "Preview Track"
        '
        'btnEdit
        '
        Me.btnEdit.Image = CType(resources.GetObject("btnEdit.Image"), System.Drawing.Image)
        Me.btnEdit.ImageTransparentColor = System.Drawing.Color.White
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(79, 22)
        Me.btnEdit.Text = "Edit Track"
        '
        'btnDetails
        '
        Me.btnDetails.Image = CType(resources.GetObject("btnDetails.Image"), System.Drawing.Image)
        Me.btnDetails.ImageTransparentColor = System.Drawing.Color.White
        Me.btnDetails.Name = "btnDetails"
        Me.btnDetails.Size = New System.Drawing.Size(83, 22)
        Me.btnDetails.Text = "File Details"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btnSideShow
        '
        Me.btnSideShow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSideShow.Name = "btnSideShow"
        Me.btnSideShow.Size = New System.Drawing.Size(118, 22)
        Me.btnSideShow.Text = "Show Media Sidebar"
        '
        'btnSideHide
        '
        Me.btnSideHide.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSideHide.Name = "btnSideHide"
        Me.btnSideHide.Size = New System.Drawing.Size(114, 22)
        Me.btnSideHide.Text = "Hide Media Sidebar"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'cmRClick
        '
        Me.cmRClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PlayToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolStripSeparator13, Me.FileDetailsToolStripMenuItem, Me.ToolStripSeparator14, Me.mnuFilterAddArtistContains, Me.mnuFilterAddArtistIs, Me.mnuFilterAddAlbumIs, Me.ToolStripSeparator21, Me.mnuFilterClear})
        Me.cmRClick.Name = "cmRClick"
        Me.cmRClick.Size = New System.Drawing.Size(207, 176)
        '
        'PlayToolStripMenuItem
        '
        Me.PlayToolStripMenuItem.Name = "PlayToolStripMenuItem"
        Me.PlayToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.PlayToolStripMenuItem.Text = "Preview"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(203, 6)
        '
        'FileDetailsToolStripMenuItem
        '
        Me.FileDetailsToolStripMenuItem.Name = "FileDetailsToolStripMenuItem"
        Me.FileDetailsToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.FileDetailsToolStripMenuItem.Text = "File Details"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(203, 6)
        '
        'mnuFilterAddArtistContains
        '
        Me.mnuFilterAddArtistContains.Name = "mnuFilterAddArtistContains"
        Me.mnuFilterAddArtistContains.Size = New System.Drawing.Size(206, 22)
        Me.mnuFilterAddArtistContains.Text = "Add Filter Artist Contains"
        '
        'mnuFilterAddArtistIs
        '
        Me.mnuFilterAddArtistIs.Name = "mnuFilterAddArtistIs"
        Me.mnuFilterAddArtistIs.Size = New System.Drawing.Size(206, 22)
        Me.mnuFilterAddArtistIs.Text = "Add Filter Artist Is"
        '
        'mnuFilterAddAlbumIs
        '
        Me.mnuFilterAddAlbumIs.Name = "mnuFilterAddAlbumIs"
        Me.mnuFilterAddAlbumIs.Size = New System.Drawing.Size(206, 22)
        Me.mnuFilterAddAlbumIs.Text = "Add Filter Album Is"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(203, 6)
        '
        'mnuFilterClear
        '
        Me.mnuFilterClear.Name = "mnuFilterClear"
        Me.mnuFilterClear.Size = New System.Drawing.Size(206, 22)
        Me.mnuFilterClear.Text = "Remove Filters"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "lock.png")
        Me.ImageList1.Images.SetKeyName(1, "lock_open.png")
        Me.ImageList1.Images.SetKeyName(2, "window.png")
        Me.ImageList1.Images.SetKeyName(3, "window_split_hor.png")
        Me.ImageList1.Images.SetKeyName(4, "window_split_ver.png")
        '
        'rClickLibrary
        '
        Me.rClickLibrary.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.rmnuCollection, Me.ToolStripSeparator15, Me.rmnuFilePath, Me.rmnuFileName, Me.rmnuFileExt, Me.rmnuFileCreated, Me.rmnuFIleModified, Me.rmnuFileSize, Me.rmnuFilePlayLength, Me.rmnuFileFormat, Me.rmnuBitRate, Me.rmnuChannels, Me.ToolStripSeparator6, Me.rmnuid3TimeStamp, Me.rmnuid3Tag, Me.rmnuid3Title, Me.rmnuid3Artist, Me.rmnuid3Album, Me.rmnuid3Track, Me.rmnuid3Year, Me.rmnuid3Genre, Me.rmnuid3BPM, Me.rmnuid3Comment, Me.rmnuid3Encoder})
        Me.rClickLibrary.Name = "cmRClick"
        Me.rClickLibrary.Size = New System.Drawing.Size(158, 500)
        '
        'rmnuCollection
        '
        Me.rmnuCollection.Name = "rmnuCollection"
        Me.rmnuCollection.Size = New System.Drawing.Size(157, 22)
        Me.rmnuCollection.Tag = "catalog"
        Me.rmnuCollection.Text = "Collection"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(154, 6)
        '
        'rmnuFilePath
        '
        Me.rmnuFilePath.Name = "rmnuFilePath"
        Me.rmnuFilePath.Size = New System.Drawing.Size(157, 22)
        Me.rmnuFilePath.Tag = "FilePath"
        Me.rmnuFilePath.Text = "File Path"
        '
        'rmnuFileName
        '
        Me.rmnuFileName.Name = "rmnuFileName"
        Me.rmnuFileName.Size = New System.Drawing.Size(157, 22)
        Me.rmnuFileName.Tag = "FileName"
        Me.rmnuFileName.Text = "Filename"
        '
        'rmnuFileExt
        '
        Me.rmnuFileExt.Name = "rmnuFileExt"
        Me.rmnuFileExt.Size = New System.Drawing.Size(157, 22)
        Me.rmnuFileExt.Tag = "FileExt"
        Me.rmnuFileExt.Text = "File Extension"
        '
        'rmnuFileCreated
        '
        Me.rmnuFileCreated.Name = "rmnuFileCreated"
        Me.rmnuFileCreated.Size = New System.Drawing.Size(157, 22)
        Me.rmnuFileCreated.Tag = "Created"
        Me.rmnuFileCreated.Text = "File Created"
        '
        'rmnuFIleModified
        '
        Me.rmnuFIleModified.Name = "rmnuFIleModified"
        Me.rmnuFIleModified.Size = New System.Drawing.Size(157, 22)
        Me.rmnuFIleModified.Tag = "Modified"
        Me.rmnuFIleModified.Text = "File Modified"
        '
        'rmnuFileSize
        '
        Me.rmnuFileSize.Name = "rmnuFileSize"
        Me.rmnuFileSize.Size = New System.Drawing.Size(157, 22)
        Me.rmnuFileSize.Tag = "FileSize"
        Me.rmnuFileSize.Text = "File Size"
        '
        'rmnuFilePlayLength
        '
        Me.rmnuFilePlayLength.Name = "rmnuFilePlayLength"
        Me.rmnuFilePlayLength.Size = New System.Drawing.Size(157, 22)
        Me.rmnuFilePlayLength.Tag = "FileLength"
        Me.rmnuFilePlayLength.Text = "File Play Length"
        '
        'rmnuFileFormat
        '
        Me.rmnuFileFormat.Name = "rmnuFileFormat"
        Me.rmnuFileFormat.Size = New System.Drawing.Size(157, 22)
        Me.rmnuFileFormat.Tag = "FileFormat"
        Me.rmnuFileFormat.Text = "File Format"
        '
        'rmnuBitRate
        '
        Me.rmnuBitRate.Name = "rmnuBitRate"
        Me.rmnuBitRate.Size = New System.Drawing.Size(157, 22)
        Me.rmnuBitRate.Tag = "Bitrate"
        Me.rmnuBitRate.Text = "Bitrate"
        '
        'rmnuChannels
        '
        Me.rmnuChannels.Name = "rmnuChannels"
        Me.rmnuChannels.Size = New System.Drawing.Size(157, 22)
        Me.rmnuChannels.Tag = "Channels"
        Me.rmnuChannels.Text = "Channels"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(154, 6)
        '
        'rmnuid3TimeStamp
        '
        Me.rmnuid3TimeStamp.Name = "rmnuid3TimeStamp"
        Me.rmnuid3TimeStamp.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3TimeStamp.Tag = "tag_Stamp"
        Me.rmnuid3TimeStamp.Text = "TimeStamp"
        '
        'rmnuid3Tag
        '
        Me.rmnuid3Tag.Name = "rmnuid3Tag"
        Me.rmnuid3Tag.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3Tag.Tag = "tag_Type"
        Me.rmnuid3Tag.Text = "Tag"
        '
        'rmnuid3Title
        '
        Me.rmnuid3Title.Name = "rmnuid3Title"
        Me.rmnuid3Title.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3Title.Tag = "tag_Title"
        Me.rmnuid3Title.Text = "Title"
        '
        'rmnuid3Artist
        '
        Me.rmnuid3Artist.Name = "rmnuid3Artist"
        Me.rmnuid3Artist.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3Artist.Tag = "tag_Artist"
        Me.rmnuid3Artist.Text = "Artist"
        '
        'rmnuid3Album
        '
        Me.rmnuid3Album.Name = "rmnuid3Album"
        Me.rmnuid3Album.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3Album.Tag = "tag_Album"
        Me.rmnuid3Album.Text = "Album"
        '
        'rmnuid3Track
        '
        Me.rmnuid3Track.Name = "rmnuid3Track"
        Me.rmnuid3Track.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3Track.Tag = "tag_Track"
        Me.rmnuid3Track.Text = "Track"
        '
        'rmnuid3Year
        '
        Me.rmnuid3Year.Name = "rmnuid3Year"
        Me.rmnuid3Year.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3Year.Tag = "tag_Year"
        Me.rmnuid3Year.Text = "Year"
        '
        'rmnuid3Genre
        '
        Me.rmnuid3Genre.Name = "rmnuid3Genre"
        Me.rmnuid3Genre.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3Genre.Tag = "tag_Genre"
        Me.rmnuid3Genre.Text = "Genre"
        '
        'rmnuid3BPM
        '
        Me.rmnuid3BPM.Name = "rmnuid3BPM"
        Me.rmnuid3BPM.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3BPM.Tag = "tag_BPM"
        Me.rmnuid3BPM.Text = "BPM"
        '
        'rmnuid3Comment
        '
        Me.rmnuid3Comment.Name = "rmnuid3Comment"
        Me.rmnuid3Comment.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3Comment.Tag = "tag_Comment"
        Me.rmnuid3Comment.Text = "Comment"
        '
        'rmnuid3Encoder
        '
        Me.rmnuid3Encoder.Name = "rmnuid3Encoder"
        Me.rmnuid3Encoder.Size = New System.Drawing.Size(157, 22)
        Me.rmnuid3Encoder.Tag = "tag_Encoder"
        Me.rmnuid3Encoder.Text = "Encoder"
        '
        'UltraToolTips
        '
        Me.UltraToolTips.ContainingControl = Me
        '
        'ImageListBusy
        '
        Me.ImageListBusy.ImageStream = CType(resources.GetObject("ImageListBusy.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListBusy.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListBusy.Images.SetKeyName(0, "busy_ready.png")
        Me.ImageListBusy.Images.SetKeyName(1, "busy_busy.png")
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlRight.Controls.Add(Me.Panel1)
        Me.pnlRight.Controls.Add(Me.ugMedia)
        Me.pnlRight.Controls.Add(Me.pnlSideSpacer)
        Me.pnlRight.Controls.Add(Me.ugFileTag)
        Me.pnlRight.Controls.Add(Me.pnlSideTop)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(761, 132)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Padding = New System.Windows.Forms.Padding(6)
        Me.pnlRight.Size = New System.Drawing.Size(270, 458)
        Me.pnlRight.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(6, 399)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(258, 20)
        Me.Panel1.TabIndex = 10
        '
        'ugMedia
        '
        Me.ugMedia.Controls.Add(Me.ugFilePanel)
        Me.ugMedia.Dock = System.Windows.Forms.DockStyle.Top
        Me.ugMedia.ExpandedSize = New System.Drawing.Size(258, 126)
        Me.ugMedia.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.Animate
        Me.ugMedia.HeaderClickAction = Infragistics.Win.Misc.GroupBoxHeaderClickAction.ToggleExpansion
        Me.ugMedia.Location = New System.Drawing.Point(6, 273)
        Me.ugMedia.Name = "ugMedia"
        Me.ugMedia.ShowFocus = False
        Me.ugMedia.Size = New System.Drawing.Size(258, 126)
        Me.ugMedia.TabIndex = 9
        Me.ugMedia.Text = "File"
        Me.ugMedia.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'ugFilePanel
        '
        Me.ugFilePanel.Controls.Add(Me.btnFileEdit)
        Me.ugFilePanel.Controls.Add(Me.btnFileInfo)
        Me.ugFilePanel.Controls.Add(Me.chkAutoPreview)
        Me.ugFilePanel.Controls.Add(Me.cmdPreviewPlay)
        Me.ugFilePanel.Controls.Add(Me.txtFileInfo)
        Me.ugFilePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ugFilePanel.Location = New System.Drawing.Point(2, 20)
        Me.ugFilePanel.Name = "ugFilePanel"
        Me.ugFilePanel.Size = New System.Drawing.Size(254, 104)
        Me.ugFilePanel.TabIndex = 0
        '
        'btnFileEdit
        '
        Me.btnFileEdit.AcceptsFocus = False
        Appearance2.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnFileEdit.Appearance = Appearance2
        Me.btnFileEdit.ImageSize = New System.Drawing.Size(32, 32)
        Me.btnFileEdit.Location = New System.Drawing.Point(57, 27)
        Me.btnFileEdit.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.btnFileEdit.Name = "btnFileEdit"
        Me.btnFileEdit.ShowFocusRect = False
        Me.btnFileEdit.Size = New System.Drawing.Size(48, 48)
        Me.btnFileEdit.TabIndex = 98
        Me.btnFileEdit.TabStop = False
        Me.btnFileEdit.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnFileInfo
        '
        Me.btnFileInfo.AcceptsFocus = False
        Appearance3.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnFileInfo.Appearance = Appearance3
        Me.btnFileInfo.ImageSize = New System.Drawing.Size(32, 32)
        Me.btnFileInfo.Location = New System.Drawing.Point(105, 27)
        Me.btnFileInfo.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.btnFileInfo.Name = "btnFileInfo"
        Me.btnFileInfo.ShowFocusRect = False
        Me.btnFileInfo.Size = New System.Drawing.Size(48, 48)
        Me.btnFileInfo.TabIndex = 96
        Me.btnFileInfo.TabStop = False
        Me.btnFileInfo.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'chkAutoPreview
        '
        Me.chkAutoPreview.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoPreview.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkAutoPreview.Location = New System.Drawing.Point(9, 80)
        Me.chkAutoPreview.Name = "chkAutoPreview"
        Me.chkAutoPreview.Size = New System.Drawing.Size(237, 20)
        Me.chkAutoPreview.TabIndex = 95
        Me.chkAutoPreview.Text = "Auto-preview tracks"
        '
        'cmdPreviewPlay
        '
        Me.cmdPreviewPlay.AcceptsFocus = False
        Appearance4.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance4.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.cmdPreviewPlay.Appearance = Appearance4
        Me.cmdPreviewPlay.ImageSize = New System.Drawing.Size(32, 32)
        Me.cmdPreviewPlay.Location = New System.Drawing.Point(9, 27)
        Me.cmdPreviewPlay.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.cmdPreviewPlay.Name = "cmdPreviewPlay"
        Me.cmdPreviewPlay.ShowFocusRect = False
        Me.cmdPreviewPlay.Size = New System.Drawing.Size(48, 48)
        Me.cmdPreviewPlay.TabIndex = 93
        Me.cmdPreviewPlay.TabStop = False
        Me.cmdPreviewPlay.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtFileInfo
        '
        Me.txtFileInfo.Location = New System.Drawing.Point(9, 2)
        Me.txtFileInfo.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.txtFileInfo.Name = "txtFileInfo"
        Me.txtFileInfo.ReadOnly = True
        Me.txtFileInfo.Size = New System.Drawing.Size(235, 21)
        Me.txtFileInfo.TabIndex = 92
        Me.txtFileInfo.TabStop = False
        '
        'pnlSideSpacer
        '
        Me.pnlSideSpacer.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlSideSpacer.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSideSpacer.Location = New System.Drawing.Point(6, 253)
        Me.pnlSideSpacer.Name = "pnlSideSpacer"
        Me.pnlSideSpacer.Size = New System.Drawing.Size(258, 20)
        Me.pnlSideSpacer.TabIndex = 8
        '
        'ugFileTag
        '
        Appearance5.BackColor = System.Drawing.Color.Silver
        Appearance5.BackColor2 = System.Drawing.Color.White
        Appearance5.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Me.ugFileTag.Appearance = Appearance5
        Me.ugFileTag.Controls.Add(Me.ugTagPanel)
        Me.ugFileTag.Dock = System.Windows.Forms.DockStyle.Top
        Me.ugFileTag.ExpandedSize = New System.Drawing.Size(258, 208)
        Me.ugFileTag.ExpansionIndicator = Infragistics.Win.Misc.GroupBoxExpansionIndicator.Animate
        Appearance6.FontData.Name = "Tahoma"
        Me.ugFileTag.HeaderAppearance = Appearance6
        Me.ugFileTag.HeaderClickAction = Infragistics.Win.Misc.GroupBoxHeaderClickAction.ToggleExpansion
        Me.ugFileTag.Location = New System.Drawing.Point(6, 45)
        Me.ugFileTag.Name = "ugFileTag"
        Me.ugFileTag.ShowFocus = False
        Me.ugFileTag.Size = New System.Drawing.Size(258, 208)
        Me.ugFileTag.TabIndex = 7
        Me.ugFileTag.Text = "File Tag"
        Me.ugFileTag.UseAppStyling = False
        Me.ugFileTag.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugFileTag.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'ugTagPanel
        '
        Me.ugTagPanel.Controls.Add(Me.lblCollection)
        Me.ugTagPanel.Controls.Add(Me.cmbCollection)
        Me.ugTagPanel.Controls.Add(Me.chkLocked)
        Me.ugTagPanel.Controls.Add(Me.txtTagComment)
        Me.ugTagPanel.Controls.Add(Me.lblTagComment)
        Me.ugTagPanel.Controls.Add(Me.txtTagYear)
        Me.ugTagPanel.Controls.Add(Me.lblTagYear)
        Me.ugTagPanel.Controls.Add(Me.txtTagAlbum)
        Me.ugTagPanel.Controls.Add(Me.lblTagAlbum)
        Me.ugTagPanel.Controls.Add(Me.lblTagLink)
        Me.ugTagPanel.Controls.Add(Me.txtTagArtist)
        Me.ugTagPanel.Controls.Add(Me.lblTagArtist)
        Me.ugTagPanel.Controls.Add(Me.txtTagTitle)
        Me.ugTagPanel.Controls.Add(Me.lblTagTitle)
        Me.ugTagPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ugTagPanel.Location = New System.Drawing.Point(2, 20)
        Me.ugTagPanel.Name = "ugTagPanel"
        Me.ugTagPanel.Size = New System.Drawing.Size(254, 186)
        Me.ugTagPanel.TabIndex = 0
        '
        'lblCollection
        '
        Me.lblCollection.BackColor = System.Drawing.Color.Transparent
        Me.lblCollection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCollection.Location = New System.Drawing.Point(9, 157)
        Me.lblCollection.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCollection.Name = "lblCollection"
        Me.lblCollection.Size = New System.Drawing.Size(53, 19)
        Me.lblCollection.TabIndex = 102
        Me.lblCollection.Text = "Collection"
        Me.lblCollection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbCollection
        '
        Me.cmbCollection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCollection.FormattingEnabled = True
        Me.cmbCollection.Location = New System.Drawing.Point(64, 157)
        Me.cmbCollection.Name = "cmbCollection"
        Me.cmbCollection.Size = New System.Drawing.Size(222, 21)
        Me.cmbCollection.TabIndex = 101
        '
        'chkLocked
        '
        Appearance7.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance7.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.chkLocked.Appearance = Appearance7
        Me.chkLocked.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.chkLocked.Checked = True
        Me.chkLocked.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLocked.Location = New System.Drawing.Point(63, 3)
        Me.chkLocked.Name = "chkLocked"
        Me.chkLocked.Size = New System.Drawing.Size(21, 20)
        Me.chkLocked.Style = Infragistics.Win.EditCheckStyle.CheckBox
        Me.chkLocked.TabIndex = 51
        Me.chkLocked.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtTagComment
        '
        Me.txtTagComment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTagComment.Location = New System.Drawing.Point(63, 121)
        Me.txtTagComment.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTagComment.Name = "txtTagComment"
        Me.txtTagComment.Size = New System.Drawing.Size(223, 21)
        Me.txtTagComment.TabIndex = 50
        '
        'lblTagComment
        '
        Me.lblTagComment.BackColor = System.Drawing.Color.Transparent
        Me.lblTagComment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTagComment.Location = New System.Drawing.Point(9, 121)
        Me.lblTagComment.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTagComment.Name = "lblTagComment"
        Me.lblTagComment.Size = New System.Drawing.Size(65, 21)
        Me.lblTagComment.TabIndex = 49
        Me.lblTagComment.Text = "Comment"
        Me.lblTagComment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTagYear
        '
        Me.txtTagYear.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTagYear.Location = New System.Drawing.Point(63, 98)
        Me.txtTagYear.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTagYear.Name = "txtTagYear"
        Me.txtTagYear.Size = New System.Drawing.Size(223, 21)
        Me.txtTagYear.TabIndex = 48
        '
        'lblTagYear
        '
        Me.lblTagYear.BackColor = System.Drawing.Color.Transparent
        Me.lblTagYear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTagYear.Location = New System.Drawing.Point(9, 98)
        Me.lblTagYear.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTagYear.Name = "lblTagYear"
        Me.lblTagYear.Size = New System.Drawing.Size(65, 21)
        Me.lblTagYear.TabIndex = 47
        Me.lblTagYear.Text = "Year"
        Me.lblTagYear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTagAlbum
        '
        Me.txtTagAlbum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTagAlbum.Location = New System.Drawing.Point(63, 75)
        Me.txtTagAlbum.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTagAlbum.Name = "txtTagAlbum"
        Me.txtTagAlbum.Size = New System.Drawing.Size(223, 21)
        Me.txtTagAlbum.TabIndex = 46
        '
        'lblTagAlbum
        '
        Me.lblTagAlbum.BackColor = System.Drawing.Color.Transparent
        Me.lblTagAlbum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTagAlbum.Location = New System.Drawing.Point(9, 75)
        Me.lblTagAlbum.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTagAlbum.Name = "lblTagAlbum"
        Me.lblTagAlbum.Size = New System.Drawing.Size(65, 21)
        Me.lblTagAlbum.TabIndex = 45
        Me.lblTagAlbum.Text = "Album"
        Me.lblTagAlbum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTagLink
        '
        Me.lblTagLink.AutoSize = True
        Me.lblTagLink.BackColor = System.Drawing.Color.Transparent
        Me.lblTagLink.Location = New System.Drawing.Point(90, 8)
        Me.lblTagLink.Name = "lblTagLink"
        Me.lblTagLink.Size = New System.Drawing.Size(32, 13)
        Me.lblTagLink.TabIndex = 44
        Me.lblTagLink.TabStop = True
        Me.lblTagLink.Text = "None"
        '
        'txtTagArtist
        '
        Me.txtTagArtist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTagArtist.Location = New System.Drawing.Point(63, 52)
        Me.txtTagArtist.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTagArtist.Name = "txtTagArtist"
        Me.txtTagArtist.Size = New System.Drawing.Size(223, 21)
        Me.txtTagArtist.TabIndex = 42
        '
        'lblTagArtist
        '
        Me.lblTagArtist.BackColor = System.Drawing.Color.Transparent
        Me.lblTagArtist.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTagArtist.Location = New System.Drawing.Point(9, 52)
        Me.lblTagArtist.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTagArtist.Name = "lblTagArtist"
        Me.lblTagArtist.Size = New System.Drawing.Size(65, 21)
        Me.lblTagArtist.TabIndex = 41
        Me.lblTagArtist.Text = "Artist"
        Me.lblTagArtist.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTagTitle
        '
        Me.txtTagTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTagTitle.Location = New System.Drawing.Point(63, 29)
        Me.txtTagTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTagTitle.Name = "txtTagTitle"
        Me.txtTagTitle.Size = New System.Drawing.Size(223, 21)
        Me.txtTagTitle.TabIndex = 40
        '
        'lblTagTitle
        '
        Me.lblTagTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTagTitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTagTitle.Location = New System.Drawing.Point(9, 29)
        Me.lblTagTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTagTitle.Name = "lblTagTitle"
        Me.lblTagTitle.Size = New System.Drawing.Size(65, 21)
        Me.lblTagTitle.TabIndex = 39
        Me.lblTagTitle.Text = "Title"
        Me.lblTagTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSideTop
        '
        Me.pnlSideTop.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlSideTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSideTop.Location = New System.Drawing.Point(6, 6)
        Me.pnlSideTop.Name = "pnlSideTop"
        Me.pnlSideTop.Size = New System.Drawing.Size(258, 39)
        Me.pnlSideTop.TabIndex = 6
        '
        'uSplit1
        '
        Me.uSplit1.BackColor = System.Drawing.SystemColors.Control
        Me.uSplit1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.BorderlessButton
        Me.uSplit1.Dock = System.Windows.Forms.DockStyle.Right
        Me.uSplit1.Location = New System.Drawing.Point(753, 132)
        Me.uSplit1.Name = "uSplit1"
        Me.uSplit1.RestoreExtent = 270
        Me.uSplit1.Size = New System.Drawing.Size(8, 458)
        Me.uSplit1.TabIndex = 6
        Me.uSplit1.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        '
        'iGridLibrary
        '
        Me.iGridLibrary.DefaultCol.CellStyle = Me.IGrid1DefaultCellStyle
        Me.iGridLibrary.DefaultCol.ColHdrStyle = Me.IGrid1DefaultColHdrStyle
        Me.iGridLibrary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.iGridLibrary.ForeColor = System.Drawing.SystemColors.WindowText
        Me.iGridLibrary.Header.Height = 20
        Me.iGridLibrary.Location = New System.Drawing.Point(0, 132)
        Me.iGridLibrary.Name = "iGridLibrary"
        Me.iGridLibrary.RowTextCol.CellStyle = Me.IGrid1RowTextColCellStyle
        Me.iGridLibrary.Size = New System.Drawing.Size(753, 458)
        Me.iGridLibrary.TabIndex = 8
        Me.iGridLibrary.TreeCol = Nothing
        Me.iGridLibrary.TreeLines.Color = System.Drawing.SystemColors.WindowText
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1031, 614)
        Me.Controls.Add(Me.iGridLibrary)
        Me.Controls.Add(Me.uSplit1)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.panelTopMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(675, 250)
        Me.Name = "frmMain"
        Me.RightToLeftLayout = True
        Me.Text = "AMPS Media Manager"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.panelTopMain.ResumeLayout(False)
        Me.pnlTableTop.ResumeLayout(False)
        Me.pnlTableTop.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cmRClick.ResumeLayout(False)
        Me.rClickLibrary.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        CType(Me.ugMedia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugMedia.ResumeLayout(False)
        Me.ugFilePanel.ResumeLayout(False)
        Me.ugFilePanel.PerformLayout()
        CType(Me.chkAutoPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugFileTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugFileTag.ResumeLayout(False)
        Me.ugTagPanel.ResumeLayout(False)
        Me.ugTagPanel.PerformLayout()
        CType(Me.chkLocked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iGridLibrary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
