Option Strict Off
Option Explicit On

Imports ABAXLib
Imports SharpLibrary
Imports System.IO
Imports TenTec.Windows.iGridLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles Me.GiveFeedback

    End Sub

    Private Sub frmMain_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' This passes focus on to the track grid.
        FocusGrid()
    End Sub

    Private Sub PrepareHistoryGrid()
        ' reset everything
        With iGridHistory
            .SuspendLayout()
            .Rows.Clear()
            .Cols.Clear()
            .Appearance = iGControlPaintAppearance.Flat
            .UseXPStyles = False
            .Header.AllowPress = False
            .Header.Visible = False
            .ScrollBarSettings.Appearance = iGControlPaintAppearance.Flat
            .FocusRect = False
            ' These two rows and columns exist only so GetPreferredRowHeight has cells to measure.
            ' They are cleared straight after, so no dummy cells remain once the real columns are
            ' added.
            .Rows.AddRange(2)
            .Cols.AddRange(2)
            ' don't ask, but fix the size of the boxes to a nice value (don't look at horizontal value, but take largest)
            .DefaultRow.Height = .GetPreferredRowHeight(True, True)
            .Rows.Clear()
            .Cols.Clear()
        End With

        ' start again
        With iGridHistory
            .RowMode = True
            .ReadOnly = True
            .FocusRect = False
            .GridLines.Mode = iGGridLinesMode.None
        End With

        ' create cols
        With iGridHistory.Cols.Add()
            .Key = "Time"
            .Text = "Time"
            .AllowMoving = False
            .SortType = iGSortType.None
            .Width = 60
            .IncludeInSelect = False
            .Visible = True
        End With

        With iGridHistory.Cols.Add()
            .Key = "Event"
            .Text = "Event"
            .AllowMoving = False
            .SortType = iGSortType.None
            .IncludeInSelect = False
            .Visible = True
        End With

        iGridHistory.Rows.Add()

        ' This relies on dtShort having been set before PrepareHistoryGrid runs, so the first row
        ' shows the start time.
        iGridHistory.Cells(0, "Time").Value = dtShort
        iGridHistory.Cells(0, "Event").Value = "AMPSfx start"

        With iGridHistory.Cols("Time")
            .AutoWidth()
            .AllowSizing = False
        End With


        ' Switching AutoResizeCols on and then straight off fits the columns to the grid width
        ' once. Later rows do not resize them.
        iGridHistory.AutoResizeCols = True
        iGridHistory.AutoResizeCols = False
        iGridHistory.ScrollBarSettings.Opacity = 0.2
        iGridHistory.HScrollBar.Visibility = iGScrollBarVisibility.Never
        iGridHistory.ResumeLayout()
    End Sub

    Private Sub HistoryEvent(ByVal data As String)
        iGridHistory.Rows.Insert(0)
        iGridHistory.Cells(0, "Time").Value = dtShort
        iGridHistory.Cells(0, "Event").Value = data
        ' The newest event is always inserted at row 0, so index 40 holds the oldest. Each call
        ' adds one row, so the count never goes above 41 before this trim brings it back to 40.
        If iGridHistory.Rows.Count > 40 Then
            iGridHistory.Rows.RemoveAt(40)
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This must come first, because every later step reads its settings from iniAmpsFx.
        iniAmpsFx = New XMLINI(MapPath("C:\AMPS\xml\SettingsAmpsFx.xml"))

        'AMPS Engine OCX object (hide it)
        AxABAX1.Visible = False
        Me.Text = "AMPSfx"

        'History grid
        dtNow = Now()
        dtShort = Format(dtNow, "Medium Time")
        PrepareHistoryGrid()

        ' RootPath has to end in a backslash for the append below, e.g. "C:\AMPS\" becomes
        ' "C:\AMPS\fx\".
        sBasePath = iniAmpsFx.GetSetting("General/RootPath", "C:\AMPS\")

        ' now add fx
        sBasePath &= "fx\"

        LoadRegistration()
        tmrClock.Interval = 1000
        tmrClock.Enabled = True

        ' Start AMPS 'engine' OCX
        StartOCX()

        'Start live sounds collection
        LiveSounds = New Collection

        'Check that the paths exist
        CheckPaths()

        'Load the tracks into the grid etc.
        ResetGrid()

        'Right-to-left swapping
        Dim sTemp As String
        sTemp = iniAmpsFx.GetSetting("Options/RTL", "0")
        ' Under Option Strict Off the string is converted to Boolean: "0" gives False and "1"
        ' gives True. Text that is neither a number nor True/False throws during load.
        bRTL = sTemp
        DrawRTL()

        'Window always on top?
        sTemp = iniAmpsFx.GetSetting("Options/OnTop", "1")
        bTopWindow = sTemp
        Me.TopMost = bTopWindow
        mnuWindowTop.Checked = bTopWindow

        'Fonts
        DoPrepareFonts()

        'Load defaults
        LoadTracks(iCurrentBank, iCurrentSection)

        'DJ Logo
        LoadDJLogo()

        'Auto-load library...
        sTemp = iniAmpsFx.GetSetting("Options/Library", "") 'If not found, will return "" ...
        ' An empty setting skips auto-load. A missing file only shows its path, and the form
        ' carries on without a library.
        If sTemp <> "" Then
            If File.Exists(sTemp) Then
                DoLoadLibrary(sTemp)
            Else
                MsgBox(sTemp, MsgBoxStyle.OkOnly, "Library not found")
            End If
        End If

        'Restore last Edit Track settings
        sTemp = iniAmpsFx.GetSetting("Options/TrackEdit", "1")
        ' The same string-to-Boolean rule applies here, so a non-numeric, non-Boolean value
        ' throws.
        If CBool(sTemp) Then
            bAllowTrackEdit = True
        Else
            bAllowTrackEdit = False
        End If
        mnuEditTrackEdit.Checked = bAllowTrackEdit

        'Restore last Drag+Drop settings
        sTemp = iniAmpsFx.GetSetting("Options/TrackDrag", "1")
        If CBool(sTemp) Then
            bAllowTrackDrag = True
        Else
            bAllowTrackDrag = False
        End If
        mnuEditTrackDrag.Checked = bAllowTrackDrag

        FocusGrid()
    End Sub

    Private Sub LoadDJLogo()
        'Show DJ logo

        Dim bZeroLogo As Boolean = True
        Dim sDJLogo As String

        bUseDJLogo = True

        bZeroLogo = True

        ' do we use DJ logo?
        sDJLogo = iniAmpsFx.GetSetting("Display/ScreenLogo", "")

        If sDJLogo = "" Then
            bUseDJLogo = False
        End If

        ' Any failure to load the image, such as a missing or unreadable file, hides the panel
        ' instead of stopping the load. bUseDJLogo still stays True in that case.
        If bUseDJLogo Then
            'We are using a DJ Logo
            Try
                bZeroLogo = False
                Dim oldImage As System.Drawing.Image = panelDJLogo.BackgroundImage
                panelDJLogo.BackgroundImage = System.Drawing.Image.FromFile(sDJLogo)
                If oldImage IsNot Nothing Then oldImage.Dispose()
            Catch ex As Exception
                bZeroLogo = True
            End Try
        End If


        ' show or hide the logo panel
        If bZeroLogo = True Then
            ' Without a logo the split container takes 421 pixels. With a logo it shrinks to 270
            ' to make room for the panel.
            panelDJLogo.Visible = False 'This is the image (or blank) that shows when we have a DJ logo requirement
            SplitContainer1.Height = 421
        Else
            panelDJLogo.Visible = True
            SplitContainer1.Height = 270
        End If


    End Sub


    Private Sub mnuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        'Request shutdown, unless user says no
        DoShutDownRequest()
    End Sub

    Private Sub ResetGrid()
        'Start from scratch with grid and buttons appearance
        PrepareGrid()

        LoadSkeleton()

        'set bank to bank 0 and section to section 0
        Bank0.Checked = True
        iCurrentBank = 0
        Section0.Checked = True
        iCurrentSection = 0
    End Sub
End Class
