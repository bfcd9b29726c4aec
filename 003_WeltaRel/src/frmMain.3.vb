' Sets up and drives the main window of a music-library tagger: startup, data-engine selection,
' the library grid, status text and the scan and clear commands. frmMain_Load runs a fixed
' sequence: licensing check, paths, settings, worker wiring, grid and visuals, then DataStart.
' DataStart reaches DoCheckSetData, which picks the engine from the registry and then calls
' DoRestartWorld to reload rows and restart the autocomplete worker. The scan and clear commands
' call the same reload chain later. Much of the state lives in form-level fields: sDataEngine,
' bGridLocked, bRTL, bResetLayout and bShown. These are set by one method and read by others, so
' the call order matters.
Imports TenTec.Windows.iGridLib
Imports Infragistics.Win.UltraWinTabControl
Imports System.Drawing.Printing

Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Infragistics.Win

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub PrepareProductType()
        ' Both values come from the form's default indexer. Colons arrive escaped as "\:" and are
        ' unescaped before use.
        Dim sTypeX As String = Me("LicenseType")
        Dim sExpiresX As String = Me("Expires")
        Try
            sExpiresX = sExpiresX.Replace("\:", ":")
            sExpiresX = Format(sExpiresX, "Long Date")
        Catch ex As Exception
            sExpiresX = ""
        End Try
        ' Stays Now when the stored expiry cannot be parsed. The later TimeSpan is then slightly
        ' negative, so Days is 0 and neither warning is shown.
        Dim dRealExpirationX As Date = Now
        Try
            dRealExpirationX = Date.Parse(Me("Expires").ToString.Replace("\:", ":"))
        Catch ex As Exception

        End Try
        'Check to see if we are using a TRIAL Key
        If Me("LicenseType").Contains("Trial") Then
            'Show the nag screen for trial users
            Dim fT As New frmTrial
            fT.lblExpires.Text = "Your trial key expires on " & Format(dRealExpirationX, "Long Date")
            fT.ShowDialog()
            ' Any result other than OK, including closing the nag window, ends the whole process.
            If fT.DialogResult <> Windows.Forms.DialogResult.OK Then
                End
            End If

            Dim todaytime As Date = Now
            Dim oTimeSpan As TimeSpan = dRealExpirationX.Subtract(todaytime)
            ' TimeSpan.Days truncates toward zero. An expiry at midnight ten days ahead, checked
            ' at noon, gives 9.5 days, so Days is 9.
            Dim intDays As Integer = oTimeSpan.Days
            ' Warns only for 2 to 14 whole days left. A value of 1 gets its own message, and 0 or
            ' below gets nothing.
            If intDays < 15 And intDays > 1 Then
                MsgBox("Only " & intDays & " days left in your software trial.", MsgBoxStyle.OkOnly, "TRIAL Expiration Warning")
            End If
            If intDays = 1 Then
                MsgBox("This is the last day of your software trial.", MsgBoxStyle.OkOnly, "TRIAL Expiration Warning")
            End If
            fT.Dispose()

        End If
    End Sub

    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The settings store is opened first because later setup steps may read from it.
        iniLibrary = New XMLINI(MapPath("C:\AMPS\xml\WeltaRel.xml"))
        fError.Visible = False

        lblCollection.Visible = False
        cmbCollection.Visible = False
        ugFileTag.Height -= 25

        rmnuCollection.Visible = False
        ToolStripSeparator15.Visible = False

        'prepare Licensing
        LoadRegistration()
        ' The licensing check runs before the splash and any data work, so a refused trial exits
        ' before the database is touched.
        PrepareProductType()

        'Start Splash Screen
        If bUseSplashScreen Then
            fSplash.Show()
        End If
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        DoFixGenieTrick()

        'Validate pathways and files
        DoCheckSetPaths()

        'Load all settings into memory
        LoadSettings()

        'Connect to our data engine and database
        sbDatabaseType.Text = ""
        sbBusy.Image = ImageListBusy.Images(1)
        bgwData.WorkerSupportsCancellation = True
        ' Handlers are attached once here, before DataStart, so the data worker is ready before
        ' anything can start it.
        AddHandler bgwData.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf bgwData_DoWork)
        AddHandler bgwData.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf bgwData_RunWorkerCompleted)

        'Preparesvisuals
        PrepareLibraryGrid()
        DoSetHighlight()
        DoPrepareFonts()
        PrepareVisuals()
        btnSideShow.Image = ImageList1.Images(3) 'Hamburger
        btnSideHide.Image = ImageList1.Images(2) 'X
        DoFixupToolbar()

        'enable new ultratree colors
        SetUltraColors()
        DoCountRows()

        sbProgress.Visible = False
        sbText.Text = "Loading..."

        'Done
        iGridLibrary.PerformAction(TenTec.Windows.iGridLib.iGActions.UserScrollFirstRow)
        SetSideBarMode(My.Settings.bSideBar)
        SetLockMode()

        'Tooltips
        ToolTipsMM()

        Application.DoEvents()
        Threading.Thread.Sleep(100)
        Me.Cursor = Cursors.Default

        ' Disposed whether or not bUseSplashScreen caused it to be shown.
        fSplash.Dispose()

        'Load data
        DataStart()

        ' The default "1" means the window starts maximized when the value is missing. CBool
        ' accepts numeric strings and "True"/"False".
        If CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "MaxWindow", "1")) Then
            Me.WindowState = FormWindowState.Maximized

        Else
            Me.WindowState = FormWindowState.Normal
        End If

        'Show help if requested
        If My.Settings.bShowHelp Then
            DoShowHelp()
        End If

        'Resetlayout was requested
        If bResetLayout Then
            MsgBox("Column layout was reset because the SHIFT key was detected during startup", MsgBoxStyle.OkOnly, "Column Layout Reset")

        End If

        ' Image 0 marks idle. Image 1 was set as busy before loading began.
        sbBusy.Image = ImageListBusy.Images(0)
        DoSelectFirst()

        ' Also defaults to "1", so the preview starts unless the value is explicitly false.
        If CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "AMPSPreview", "1")) Then
            StartOCX()
        End If
        FocusGrid()
    End Sub

    ''' <summary>
    ''' Scrolls to the top and acts on the first row the way a user click would. When that row is a
    ''' group row, the action may expand or collapse it instead, and the current row, if any, is
    ''' then marked selected.
    ''' </summary>
    Private Sub DoSelectFirst()
        With iGridLibrary
            .PerformAction(iGActions.UserScrollFirstRow)

            .PerformAction(iGActions.UserSelectRowOrToggleExpandCollapse)
            If Not .CurRow Is Nothing Then
                .CurRow.Selected = True
            End If
        End With
    End Sub

    Private Sub DataStart()
        DoCheckSetData()

    End Sub

    ''' <summary>
    ''' Chooses the data engine and database name, makes sure a local database file exists, then
    ''' reloads everything. Any engine name other than the three known ones shows an error and
    ''' terminates the program.
    ''' </summary>
    Public Sub DoCheckSetData()
        ' Jet can be had only on Windows: elsewhere the engine is SQLite unless the setting names one.
        sDataEngine = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "DataEngine", If(IO.Path.DirectorySeparatorChar = "\"c, "MSACCESS", "SQLITE"))
        sMyDatabase = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "Database", "MyMedia")
        Dim spath As String = ""
        ' The root path is joined directly with the subfolder, so it must end in a backslash, as
        ' the default "C:\AMPS\" does.
        spath = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\General", "RootPath", "C:\AMPS\")
        Select Case sDataEngine
            Case "MSACCESS"
                ' An Access library lives at RootPath\MediaManager\data2010\<name>.mdb and is
                ' created when missing.
                If Not IO.File.Exists(spath & "MediaManager\data2010\" & sMyDatabase & ".mdb") Then
                    DoCreateAccess()
                End If
                sbDatabaseType.Text = sMyDatabase
                PooledConnection.DatabaseType = DatabaseTypeEnum.MSAccess

            Case "SQLITE"
                ' The library's file beside the Access ones, e.g. C:\AMPS\MediaManager\data2010\MyMedia.db3.
                Dim sSQLitePath As String = MapPath(spath & "MediaManager\data2010\" & sMyDatabase & LibraryExtension())
                If Not IO.File.Exists(sSQLitePath) Then
                    DoCreateSQLITE(sSQLitePath)
                End If
                ' The resolved SQLite path is written back to the registry every time, so other
                ' code can find the same file.
                fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "SQLitePath", sSQLitePath)
                sbDatabaseType.Text = sMyDatabase
                PooledConnection.DatabaseType = DatabaseTypeEnum.SQLite

            ' No local file is checked or created for the server engine.
            Case "MSSQL"
                sbDatabaseType.Text = "Microsoft SQL"
                PooledConnection.DatabaseType = DatabaseTypeEnum.MSSQL

            Case Else
                MsgBox("Data configuration error", MsgBoxStyle.OkOnly, "Data Error")
                End
        End Select
        ' Runs only after PooledConnection.DatabaseType is set, because the reload depends on the
        ' chosen engine.
        DoRestartWorld()
        PrepareSearchCollection()
        RefreshStatus()
    End Sub

    ''' <summary>
    ''' Empties the grid and reloads the library, then restarts autocomplete. An empty engine name
    ''' stops the program rather than loading nothing. Scans and purges call this too.
    ''' </summary>
    Private Sub DoRestartWorld()
        iGridLibrary.Rows.Clear()

        Select Case sDataEngine
            Case ""
                MsgBox("A database engine must be selected to run this program.", MsgBoxStyle.OkOnly, "Data Error")
                End
        End Select
        LoadSQLDatabase()
        DoConnectAutoComplete()
        ' Set once loading has returned. The autocomplete worker started just before may still be
        ' running.
        bLoadingDone = True
    End Sub

    ''' <summary>
    ''' Rebuilds the autocomplete dictionary on the background worker. A busy worker is cancelled
    ''' and waited for, because RunWorkerAsync throws on a worker that is still busy.
    ''' </summary>
    Private Sub DoConnectAutoComplete()
        bDictionaryReady = False
        If backgroundDictionary.IsBusy Then
            backgroundDictionary.CancelAsync()
            ' DoEvents keeps the UI thread pumping messages while the cancellation finishes, so
            ' the worker's completion can be processed.
            Do While backgroundDictionary.IsBusy
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End If
        ' Autocomplete is switched off on the artist, album and year boxes while the word lists
        ' are rebuilt. bDictionaryReady is cleared above for the same period.
        txtTagArtist.AutoCompleteSource = AutoCompleteSource.None
        txtTagAlbum.AutoCompleteSource = AutoCompleteSource.None

        txtTagYear.AutoCompleteSource = AutoCompleteSource.None

        backgroundDictionary.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Sets each column-toggle menu item's check mark to match whether its grid column is currently
    ''' visible.
    ''' </summary>
    Private Sub PrepareRMenu()
        With iGridLibrary
            rmnuCollection.Checked = .Cols("catalog").Visible
            rmnuFilePath.Checked = .Cols("FilePath").Visible
            rmnuFileName.Checked = .Cols("FileName").Visible
            rmnuFileExt.Checked = .Cols("FileExt").Visible
            rmnuFileCreated.Checked = .Cols("Created").Visible
            rmnuFIleModified.Checked = .Cols("Modified").Visible
            rmnuFileSize.Checked = .Cols("FileSize").Visible
            rmnuFilePlayLength.Checked = .Cols("FileLength").Visible
            rmnuFileFormat.Checked = .Cols("FileFormat").Visible
            rmnuBitRate.Checked = .Cols("Bitrate").Visible
            rmnuChannels.Checked = .Cols("Channels").Visible
            rmnuid3TimeStamp.Checked = .Cols("tag_Stamp").Visible
            rmnuid3Tag.Checked = .Cols("tag_type").Visible
            rmnuid3Title.Checked = .Cols("tag_title").Visible
            rmnuid3Artist.Checked = .Cols("tag_artist").Visible
            rmnuid3Album.Checked = .Cols("tag_album").Visible
            rmnuid3Track.Checked = .Cols("tag_track").Visible
            rmnuid3Year.Checked = .Cols("tag_year").Visible
            rmnuid3Genre.Checked = .Cols("tag_genre").Visible
            rmnuid3BPM.Checked = .Cols("tag_bpm").Visible
            rmnuid3Comment.Checked = .Cols("tag_comment").Visible
            rmnuid3Encoder.Checked = .Cols("tag_encoder").Visible
        End With
    End Sub

    ''' <summary>
    ''' Recounts rows and resizes bShown. ReDim with upper bound iTotalRows gives iTotalRows + 1
    ''' slots, indexed 0 to iTotalRows.
    ''' </summary>
    Private Sub PrepareSearchCollection()

        DoCountRows()
        ReDim bShown(iTotalRows)


        ' Polls for pending requests every 100 ms once the collection is ready.
        tmrRequests.Interval = 100
        tmrRequests.Enabled = True


    End Sub
    ''' <summary>
    ''' Saves the side-bar choice to settings. The splitter is changed only when its state differs,
    ''' and exactly one of the show/hide buttons stays visible.
    ''' </summary>
    Private Sub SetSideBarMode(ByVal bOnScreen As Boolean)
        My.Settings.bSideBar = bOnScreen
        If uSplit1.Collapsed = bOnScreen Then uSplit1.Collapsed = Not (bOnScreen)
        mnuViewSideBar.Checked = bOnScreen
        If bOnScreen Then
            btnSideShow.Visible = False
            btnSideHide.Visible = True
        Else
            btnSideHide.Visible = False
            btnSideShow.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Locked mode uses image 0 with the box checked and the Edit menu unchecked. The tag text
    ''' boxes follow bGridLocked so they cannot be edited while locked.
    ''' </summary>
    Private Sub SetLockMode()
        If bGridLocked Then
            chkLocked.Appearance.Image = ImageList1.Images(0)
            chkLocked.Checked = True
            mnuEditEdit.Checked = False
        Else
            chkLocked.Appearance.Image = ImageList1.Images(1)
            chkLocked.Checked = False
            mnuEditEdit.Checked = True
        End If
        txtTagTitle.ReadOnly = bGridLocked
        txtTagArtist.ReadOnly = bGridLocked
        txtTagAlbum.ReadOnly = bGridLocked
        txtTagYear.ReadOnly = bGridLocked
        txtTagComment.ReadOnly = bGridLocked
    End Sub

    ''' <summary>
    ''' Right-to-left defaults off when the registry value is absent. The three auto-fill flags
    ''' default on.
    ''' </summary>
    Private Sub LoadSettings()
        sSourcePath = My.Settings.SourcePath
        bRTL = CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "RTL", "0"))
        If bRTL Then
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
        End If
        bAutoArtist = CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AutoArtist", "1"))
        bAutoAlbum = CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AutoAlbum", "1"))
        bAutoYear = CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AutoYear", "1"))
    End Sub

    ''' <summary>
    ''' Builds a two-tone header gradient from the system caption colours. Any exception is
    ''' swallowed, which leaves the headers with their existing colours.
    ''' </summary>
    Private Sub SetUltraColors()
        Try
            Dim cSysColor As Integer = 0
            If IO.Path.DirectorySeparatorChar = "\"c Then
                ' Index 27 is the Win32 gradient-active-caption colour. Off Windows the same
                ' colour is taken from SystemColors in the same COLORREF form.
                cSysColor = GetSysColor(27)
            Else
                cSysColor = ColorTranslator.ToWin32(SystemColors.GradientActiveCaption)
            End If
            Dim cThis As Color
            ' COLORREF packs colour as 0x00BBGGRR, so the low byte is red. Example: &HC8A050 gives
            ' red 80, green 160, blue 200.
            cThis = Color.FromArgb(255, cSysColor And &HFF, (cSysColor \ &H100) And &HFF, (cSysColor \ &H10000) And &HFF)
            ugFileTag.HeaderAppearance.BackColor2 = cThis
            ugMedia.HeaderAppearance.BackColor2 = cThis

            ugFileTag.HeaderAppearance.BackColor = SystemColors.ActiveCaption
            ugMedia.HeaderAppearance.BackColor = SystemColors.ActiveCaption

            ugFileTag.HeaderAppearance.ForeColor = SystemColors.ActiveCaptionText
            ugMedia.HeaderAppearance.ForeColor = SystemColors.ActiveCaptionText
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Counts only visible, normal (non-group) selected rows. FillDetail is called on each such row
    ''' until one returns True, so the detail panel shows the first row that could be filled.
    ''' </summary>
    Private Sub RefreshStatus()
        Dim iSelectedX As Integer = 0
        Dim bDetailX = False
        If iGridLibrary.SelectedRows.Count > 0 Then

            For Each oRowX As iGRow In iGridLibrary.SelectedRows
                If oRowX.Visible Then
                    If oRowX.Type = iGRowType.Normal Then
                        If Not bDetailX Then
                            bDetailX = FillDetail(oRowX, modTraverse.First)
                        End If
                        iSelectedX += 1
                    End If
                End If
            Next

        End If

        ' Example: 12345 tracks, 800 visible and 3 selected reads "12,345 tracks total - 800
        ' visible - 3 selected". The singular branch leaves the visible count unformatted.
        If iTrackCount = 1 Then
            sbText.Text = "1 track total - " & iVisibleRows & " visible"
        Else
            sbText.Text = Format(iTrackCount, "#,##0") & " tracks total - " & Format(iVisibleRows, "#,##0") & " visible"
        End If
        If iSelectedX > 0 Then
            sbText.Text &= " - " & Format(iSelectedX, "#,##0") & " selected"
        End If
        ' The filter label turns red on yellow whenever a filter is active. Otherwise it blends
        ' into the top panel.
        If bFilterNone Then
            With lblFilter
                .Text = "No filter"
                .BackColor = panelTopMain.BackColor
                .ForeColor = panelTopMain.ForeColor
            End With
        Else
            With lblFilter
                .Text = "FILTERED"
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
            End With
        End If
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Defines every library column in display order inside BeginUpdate/EndUpdate. The saved layout
    ''' is applied before EndUpdate, so the user sees only the final arrangement.
    ''' </summary>
    Private Sub PrepareLibraryGrid()

        With iGridLibrary
            .BeginUpdate()
            .ReadOnly = False
            .SelectionMode = iGSelectionMode.MultiExtended
            .RowMode = True


            .GroupBox.Visible = True
            ' Two throwaway columns and rows let GetPreferredRowHeight measure a real cell. They
            ' are cleared immediately after.
            .Cols.AddRange(2)
            .Rows.AddRange(2)


            ''Set defaults
            .DefaultRow.Height = .GetPreferredRowHeight(True, True)
            .DefaultAutoGroupRow.Height = .DefaultRow.Height
            .Rows.Clear()
            .Cols.Clear()
        End With

        Dim ColX As iGCol

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "ID"
            .Text = "ID"
            .Visible = False
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "Valid"
            .Text = "Valid"
            .Visible = False
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "catalog"
            .Text = "Collection"
            .Visible = False
            .MaxWidth = 250
            .MinWidth = 10
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "FilePath"
            .Text = "Path"
            .MaxWidth = 500
            .MinWidth = 10
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "FileName"
            .Text = "Filename"
            .AllowGrouping = False
            .MaxWidth = 500
            .MinWidth = 10
            .AllowGrouping = False
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "FileExt"
            .Text = "Ext"
            .MaxWidth = 150
            .MinWidth = 10

        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "Created"
            .Text = "Created"
            .AllowGrouping = False
            .MaxWidth = 250
            .MinWidth = 10
            ' A "{0}" format string hands the raw cell value to the format provider, which
            ' produces the displayed text. Sorting and grouping still use the stored value.
            .CellStyle.FormatString = "{0}"
            .CellStyle.FormatProvider = New DateFormatProvider

        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "Modified"
            .Text = "Modified"
            .AllowGrouping = False 'no need for that level of grouping...
            .MaxWidth = 250
            .MinWidth = 10
            .CellStyle.FormatString = "{0}"
            .CellStyle.FormatProvider = New DateFormatProvider
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "FileSize"
            .Text = "Size"
            .AllowGrouping = False
            .MaxWidth = 150
            .MinWidth = 10
            .CellStyle.FormatString = "{0}"
            .CellStyle.FormatProvider = New MsgSizeFormatProvider
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "FileLength"
            .Text = "Length"
            .AllowGrouping = False
            .MaxWidth = 150
            .MinWidth = 10
            ' Sorts by the underlying value so lengths order numerically, not as text.
            .SortType = iGSortType.ByValue
            .CellStyle.FormatString = "{0}"
            .CellStyle.FormatProvider = New PlayLengthFormatProvider
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "FileFormat"
            .Text = "Format"
            .MaxWidth = 250
            .MinWidth = 10
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "BitRate"
            .Text = "BitRate"
            .MaxWidth = 150
            .MinWidth = 10
            ' Bit rate sorts by its displayed text, so ordering is alphabetical rather than
            ' numeric.
            .SortType = iGSortType.ByText
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "Channels"
            .Text = "Channels"
            .MaxWidth = 150
            .MinWidth = 10
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_Stamp"
            .Text = "TimeStamp"
            .MaxWidth = 250
            .MinWidth = 10
            .AllowGrouping = False
            .CellStyle.FormatString = "{0}"
            .CellStyle.FormatProvider = New DateFormatProvider


        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_Type"
            .Text = "Tag"
            .MaxWidth = 250
            .MinWidth = 10
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_Title"
            .Text = "Title"
            .MaxWidth = 500
            .MinWidth = 10
            .AllowGrouping = False
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_Artist"
            .Text = "Artist"
            .MaxWidth = 500
            .MinWidth = 10
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_Album"
            .Text = "Album"
            .MaxWidth = 500
            .MinWidth = 10
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_Track"
            .Text = "Track"
            .MaxWidth = 150
            .MinWidth = 10
            .AllowGrouping = False
            .SortType = iGSortType.ByValue
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_Year"
            .Text = "Year"
            .MaxWidth = 150
            .MinWidth = 10
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_Genre"
            .Text = "Genre"
            .MaxWidth = 150
            .MinWidth = 10
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_BPM"
            .Text = "BPM"
            .MaxWidth = 150
            .MinWidth = 10
            .CellStyle.TextAlign = iGContentAlignment.MiddleRight
            .AllowGrouping = False
            .CellStyle.FormatString = "{0}"
            .CellStyle.FormatProvider = New BPMFormatProvider
            .SortType = iGSortType.ByValue
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_Comment"
            .Text = "Comment"
            .MaxWidth = 500
            .MinWidth = 10
            .AllowGrouping = False
        End With

        ColX = iGridLibrary.Cols.Add
        With ColX
            .Key = "tag_encoder"
            .Text = "Encoder"
            .MaxWidth = 250
            .MinWidth = 10
        End With

        ' Must follow the column definitions, because the layout text refers to columns by key.
        DoGetLayout()
        With iGridLibrary
            .EndUpdate()
            .ContextMenuStrip = cmRClick

        End With
    End Sub

    ''' <summary>
    ''' Applies the saved column layout unless Shift is held during startup. Holding Shift skips the
    ''' saved layout, hides the time-stamp and encoder columns, and sets bResetLayout so the load
    ''' routine can tell the user. An empty layout leaves the defaults, and unreadable layout text
    ''' is ignored.
    ''' </summary>
    Private Sub DoGetLayout()
        Dim sX As String = My.Settings.Item("myLayout")
        If sX <> "" Then
            If Control.ModifierKeys = Keys.Shift Then
                bResetLayout = True
                iGridLibrary.Cols("tag_stamp").Visible = False
                iGridLibrary.Cols("tag_Encoder").Visible = False
            Else
                Try
                    iGridLibrary.LayoutObject.Text = sX
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the current row's path and file name and opens the file-info dialog. If there is no
    ''' current row, the lookup fails, the path stays empty and nothing opens.
    ''' </summary>
    Private Sub DoGetDetailsOld()
        'retrieve current row item
        Dim sPath As String = ""
        Try
            sPath = iGridLibrary.CurRow.Cells("FilePath").Value
        Catch ex As Exception

        End Try

        If sPath <> "" Then
            If Not sPath.EndsWith("\") Then sPath &= "\"
            sPath &= iGridLibrary.CurRow.Cells("FileName").Value
            Dim oFile As New frmFI_any
            oFile.myPath = sPath
            oFile.ReadFile()
            oFile.ShowDialog()
            oFile.Dispose()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Flips the layout direction for this session and docks the drag panel on the matching side.
    ''' The registry value read at startup is not changed here.
    ''' </summary>
    Private Sub mnuWinRTL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWinRTL.Click
        'Toggle from one to the other
        If bRTL Then bRTL = False Else bRTL = True
        mnuWinRTL.Checked = bRTL

        If bRTL Then
            Me.RightToLeft = Windows.Forms.RightToLeft.Yes
            pnlDrag.Dock = DockStyle.Right
        Else
            Me.RightToLeft = Windows.Forms.RightToLeft.No
            pnlDrag.Dock = DockStyle.Left
        End If
    End Sub

    Private Sub mnuToolsScan_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolsScan.Click, mnuFileDataScan.Click
        DoStartMediaScan()
    End Sub

    ''' <summary>
    ''' Runs a folder scan, optionally with the window minimized, and restores the earlier window
    ''' state afterwards. The search collection is then rebuilt and the search rerun.
    ''' </summary>
    Private Sub DoStartMediaScan()
        Dim wndState = Me.WindowState
        If bMinimizeTools Then
            Me.WindowState = FormWindowState.Minimized
        End If
        DoFileScan()
        If bMinimizeTools Then
            Me.WindowState = wndState
        End If
        PrepareSearchCollection()
        DoSearchRequest()
        ' With the wizard enabled, the form is disabled and TimerA fires after one second instead
        ' of selecting the first row.
        If bAutoFireWizard Then
            Me.Enabled = False
            Application.DoEvents()
            TimerA.Interval = 1000
            TimerA.Enabled = True
        Else
            DoSelectFirst()
        End If
    End Sub

    ''' <summary>
    ''' Opens the scanner with the last source path, or "c:\" when none is set. The library is
    ''' reloaded only if the scan reports changes.
    ''' </summary>
    Private Sub DoFileScan()
        Dim oScanner As New frmFolderScan
        If bRTL Then oScanner.RightToLeft = Windows.Forms.RightToLeft.Yes
        Select Case sSourcePath
            Case Is <> "" : oScanner.txtSourcePath.Text = sSourcePath
            Case Else : oScanner.txtSourcePath.Text = "c:\"
        End Select

        oScanner.ShowDialog()
        If oScanner.bDirty Then
            iGridLibrary.Rows.Clear()
            iGridLibrary.Visible = True
            ' Clears the current row and refreshes before the reload, so no stale row is
            ' referenced while the grid is repopulated.
            iGridLibrary.CurRow = Nothing
            DoRowRefresh()
            Me.Cursor = Cursors.WaitCursor
            DoRestartWorld()
            Me.Cursor = Cursors.Default
        End If
        oScanner.Dispose()
    End Sub

    ''' <summary>
    ''' Needs two Yes answers: the first prompt's No and Cancel both abort. After the purge, the tag
    ''' display, library, search collection and search are rebuilt in that order.
    ''' </summary>
    Private Sub DoClearAllData()
        If MsgBox("Do you REALLY want to clear all your track data?", MsgBoxStyle.YesNoCancel, "Clear all tracks from database") = MsgBoxResult.Yes Then
            If MsgBox("Are you sure?", MsgBoxStyle.YesNo, "Confirm Clear Tracks") = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                DBStuff.DoPurgeData()
                ClearTagDisplay()
                DoRestartWorld()
                PrepareSearchCollection()
                DoSearchRequest()
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Two menu entries share this handler, so both start the same tag scan.
    ''' </summary>
    Private Sub mnuToolsTagScan_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolsTagScan.Click, mnuFileDataAnalyze.Click
        DoTagScan()
    End Sub


End Class
