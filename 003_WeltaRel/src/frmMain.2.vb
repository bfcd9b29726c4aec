' Loads the track rows from the database into the grid, then keeps the grid narrowed to rows
' matching the six search boxes and the filter rules. Each box change sets a per-field flag and
' calls DoSearchRequest. That call starts bgwData, or, if the worker is busy, cancels it and
' leaves a pending flag that tmrRequests later replays. The worker writes only into the shared
' bShown array, indexed by grid row, and RunWorkerCompleted applies those flags to row visibility
' and group counts on the UI thread. The rest handles form closing, saving settings before exit or
' restart, and the startup registration check.
Imports System.Windows.Forms
Imports System.Drawing.Rectangle
Imports System.Math
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.InteropServices
Imports TenTec.Windows.iGridLib
Imports System.Text.RegularExpressions
Imports System.Diagnostics
Imports System.IO
Imports SharpLibrary
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private WithEvents fCellStyleSize As iGCellStyle

    '' ` ` SEARCHBOX MODULE
    Private Sub FocusGrid()
        ' Any exception from Select is swallowed, so a failed focus change never interrupts the
        ' caller.
        Try
            iGridLibrary.Select()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub LoadSQLDatabase()
        iTotalRowsToRead = DBStuff.GetTotalRowCount()
        ' A count of -1 means the database could not be opened, so the stored Database value is
        ' blanked and End stops the process at once.
        If iTotalRowsToRead = -1 Then
            MsgBox("Database: " & sMyDatabase & vbCrLf & vbCrLf & "Unable to open!" & vbCrLf & "The program will now reset configuration and shut down.", MsgBoxStyle.OkOnly, "Data error")
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "Database", "")
            End
        End If
        bLoadingDone = False
        ' The loading dialog appears only for more than 1000 rows. It runs on its own thread so
        ' that its modal ShowDialog does not block the fill that follows on this thread.
        If iTotalRowsToRead > 1000 Then
            Dim t As Thread = New Thread(New ThreadStart(AddressOf ShowLoad))
            t.Start()
        End If

        Application.DoEvents()
        ' BeginUpdate and EndUpdate bracket both the fill and the aux-value pass, so the grid
        ' redraws once instead of per row.
        iGridLibrary.BeginUpdate()
        DBStuff.FillGridFromDB(iGridLibrary)
        Call DoFixTrackAuxValues()
        iGridLibrary.EndUpdate()
        ' Counting must follow the fill, because iTotalRows and iTrackCount set here bound the
        ' loops in DoSearch and DoShowVisibleRows.
        Call DoCountRows()
    End Sub
    Private Sub ShowLoad()
        ' Runs on the thread started in LoadSQLDatabase, and ShowDialog keeps that thread in the
        ' dialog's message loop until the dialog closes.
        Dim oFrm As New frmLoading
        oFrm.iRowsToRead = iTotalRowsToRead
        oFrm.ShowDialog()

    End Sub
    Private Sub DoCountRows()
        ' iTotalRows counts every row including group rows, while iTrackCount and iVisibleRows
        ' count only Normal rows. For example, 3 group rows and 10 tracks with 4 hidden give 13,
        ' 10 and 6.
        iTotalRows = 0
        iTrackCount = 0
        iVisibleRows = 0
        For Each irow As iGRow In iGridLibrary.Rows
            If irow.Type = iGRowType.Normal Then
                iTrackCount += 1
                If irow.Visible = True Then
                    iVisibleRows += 1
                End If
            End If
            iTotalRows += 1
        Next
    End Sub
    Private Sub DoSearchRequest()
        ' bBlockSearch lets DoSearchReset clear all six boxes without each TextChanged starting
        ' its own search.
        If bBlockSearch = True Then Exit Sub
        sSearchAny = txtAnywhere.Text
        sSearchFilePath = txtFilePath.Text
        sSearchFileName = txtFileName.Text
        sSearchTitle = txtTitle.Text
        sSearchArtist = txtArtist.Text
        sSearchAlbum = txtAlbum.Text
        ' bSearchNone is True only when all six boxes are empty, and DoSearch then skips the
        ' per-row tests if no filter applies either.
        If sSearchAny = "" And sSearchFilePath = "" And sSearchFileName = "" And sSearchTitle = "" And sSearchArtist = "" And sSearchAlbum = "" Then
            bSearchNone = True
        Else
            bSearchNone = False
        End If
        ' A running BackgroundWorker cannot be started again, so it is cancelled and
        ' bRequestPending is set. tmrRequests re-issues the request, which rereads the newest box
        ' text. Image 1 marks busy and image 0 idle.
        If bgwData.IsBusy = True Then
            bRequestPending = True
            bgwData.CancelAsync()
        Else
            bWorkerBusy = True
            sbBusy.Image = ImageListBusy.Images(1)
            bgwData.RunWorkerAsync()
        End If
    End Sub
    Private Sub bgwData_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        DoSearch()
        ' Marking the run cancelled makes RunWorkerCompleted skip applying a partly updated
        ' bShown.
        If bgwData.CancellationPending = True Then
            e.Cancel = True
        End If
    End Sub
    Private Sub DoSearch()
        ' With no search text and no filters, every row is shown without reading any cell.
        ' iVisibleRows takes the track count because group rows are never counted as visible rows.
        If bSearchNone And bFilterNone Then
            For i As Integer = 0 To iTotalRows - 1
                bShown(i) = True
            Next
            iVisibleRows = iTrackCount
        Else
            ' Rows are walked from last to first. On cancel the loop stops, leaving bShown a mix
            ' of old and new flags, which is not applied since the run is reported cancelled.
            For i As Integer = iTotalRows - 1 To 0 Step -1
                If bgwData.CancellationPending = True Then
                    Exit For
                End If
                bShown(i) = RowVisibleTest(iGridLibrary.Rows(i))
                ' Filter rules run only on rows that already passed the text search, and only when
                ' some filter exists.
                If bShown(i) = True AndAlso bFilterNone = False Then
                    bShown(i) = RowFilterTest(iGridLibrary.Rows(i))
                End If
            Next
        End If
    End Sub
    Private Function RowFilterTest(ByVal row As iGRow) As Boolean
        ' Group rows always pass. Each of the first iFilterCount rules must match the text of its
        ' own DataCol cell, and the first failure returns False; with zero rules the result is
        ' True.
        If row.Type <> iGRowType.Normal Then Return True
        Dim bMatch As Boolean = True
        Dim oFil As FilterRule
        For c As Integer = 0 To iFilterCount - 1
            oFil = FilterRules(c)
            bMatch = oFil.IsMatch(row.Cells(oFil.DataCol).Text)
            If bMatch = False Then Return False
        Next
        Return bMatch
    End Function
    Private Function RowVisibleTest(ByVal row As iGRow) As Boolean
        ' Each active field box must appear, case-insensitively under the current culture, as a
        ' substring of its own column, and the Anywhere text must appear in at least one of the
        ' five columns. Checks are ANDed and skipped once one fails. Example: Artist "beat" with
        ' Anywhere "love" keeps a row with artist "The Beatles" and title "Love Me Do".
        If row.Type <> iGRowType.Normal Then Return True
        Dim bMatch As Boolean = True
        With row
            Dim sPath As String = .Cells("FilePath").Text
            Dim sFile As String = .Cells("FileName").Text
            Dim sTitle As String = .Cells("tag_Title").Text
            Dim sArtist As String = .Cells("tag_Artist").Text
            Dim sAlbum As String = .Cells("tag_Album").Text
            If bSearchFileName = True Then
                If sFile.IndexOf(sSearchFileName, StringComparison.CurrentCultureIgnoreCase) = -1 Then
                    bMatch = False
                End If
            End If
            If bMatch = True AndAlso bSearchFilePath = True Then
                If sPath.IndexOf(sSearchFilePath, StringComparison.CurrentCultureIgnoreCase) = -1 Then
                    bMatch = False
                End If
            End If
            If bMatch = True AndAlso bSearchTitle = True Then
                If sTitle.IndexOf(sSearchTitle, StringComparison.CurrentCultureIgnoreCase) = -1 Then
                    bMatch = False
                End If
            End If
            If bMatch = True AndAlso bSearchArtist = True Then
                If sArtist.IndexOf(sSearchArtist, StringComparison.CurrentCultureIgnoreCase) = -1 Then
                    bMatch = False
                End If
            End If
            If bMatch = True AndAlso bSearchAlbum = True Then
                If sAlbum.IndexOf(sSearchAlbum, StringComparison.CurrentCultureIgnoreCase) = -1 Then
                    bMatch = False
                End If
            End If
            If bMatch = True AndAlso bSearchAny = True Then
                If sPath.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Or sFile.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Or sTitle.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Or sArtist.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Or sAlbum.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                    bMatch = True
                Else
                    bMatch = False
                End If
            End If
        End With
        Return bMatch
    End Function
    Private Function RowFilterTestRegEx(ByVal row As iGRow) As Boolean
        ' Works like RowVisibleTest limited to file name and Anywhere, but treats the file-name
        ' box as a case-insensitive regular expression. A new Regex is built per row, before the
        ' flag is checked, and an invalid pattern makes its constructor throw ArgumentException.
        If row.Type <> iGRowType.Normal Then Return True
        Dim bMatch As Boolean = True
        With row
            Dim sPath As String = .Cells("FilePath").Text
            Dim sFile As String = .Cells("FileName").Text
            Dim sTitle As String = .Cells("tag_Title").Text
            Dim sArtist As String = .Cells("tag_Artist").Text
            Dim sAlbum As String = .Cells("tag_Album").Text
            Dim myRegEx As New Regex(sSearchFileName, RegexOptions.IgnoreCase)
            If bSearchFileName = True Then
                If myRegEx.IsMatch(sFile) = False Then
                    bMatch = False
                End If
            End If
            If bMatch = True AndAlso bSearchAny = True Then
                If sPath.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Or sFile.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Or sTitle.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Or sArtist.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Or sAlbum.IndexOf(sSearchAny, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                    bMatch = True
                Else
                    bMatch = False
                End If
            End If
        End With
        Return bMatch
    End Function
    Private Sub DoShowVisibleRows()
        ' An empty grid is left untouched; iVisibleRows is recounted below.
        If iGridLibrary.Rows.Count < 1 Then Exit Sub
        iGridLibrary.BeginUpdate()
        Dim rCount As Integer
        iVisibleRows = 0
        If bUseGrouping = True Then
            ' iMaxLevel is one less than the level of the last row, which is the deepest group
            ' level when that row is a track. iGroupCount holds one running total per group level.
            Dim iMaxLevel As Integer = iGridLibrary.Rows(iGridLibrary.Rows.Count - 1).Level - 1
            Dim iGroupCount(iMaxLevel) As Integer
            rCount = 0
            ' The walk runs bottom-up, so each group row is reached after its own tracks. rCount
            ' collects shown tracks since the previous group row, and a deepest-level group row
            ' adds that count to every level's total.
            For i As Integer = iGridLibrary.Rows.Count - 1 To 0 Step -1
                Dim rRow As iGRow = iGridLibrary.Rows(i)
                Select Case rRow.Type
                    Case iGRowType.Normal
                        If bShown(i) = True Then
                            rRow.Visible = True
                            rCount += 1
                            iVisibleRows += 1
                        Else
                            rRow.Visible = False
                        End If
                    Case iGRowType.AutoGroupRow
                        ' Example with artist (level 0) over albums (level 1): Album Y with one
                        ' shown track gets totals (1,1) and "(1)", then its level resets. Album X
                        ' with one of two tracks shown gets (2,1) and "(1)". Artist A then reads
                        ' level 0 as "(2)".
                        If rRow.Level = iMaxLevel Then
                            For z As Integer = 0 To iMaxLevel
                                iGroupCount(z) += rCount
                            Next
                        End If
                        ' A group with no shown tracks beneath it is hidden.
                        If iGroupCount(rRow.Level) < 1 Then
                            rRow.Visible = False
                        Else
                            rRow.Visible = True
                        End If
                        ' The caption is rebuilt from Tag on every pass, so repeated searches
                        ' replace the count rather than append to it.
                        rRow.RowTextCell.Value = rRow.Tag & "  (" & iGroupCount(rRow.Level).ToString & ") "
                        ' Resetting this level lets its next sibling group start from zero, while
                        ' the outer levels keep accumulating.
                        iGroupCount(rRow.Level) = 0
                        rCount = 0
                End Select
            Next
        Else
            ' Without grouping, bShown is copied straight onto each row, and only visible Normal
            ' rows add to iVisibleRows.
            For i As Integer = iTotalRows - 1 To 0 Step -1
                With iGridLibrary.Rows(i)
                    .Visible = bShown(i)
                    If .Visible AndAlso .Type = iGRowType.Normal Then
                        iVisibleRows += 1
                    End If
                End With
            Next
        End If
        iGridLibrary.EndUpdate()
    End Sub
    Private Sub txtSearchBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilePath.KeyDown, txtAlbum.KeyDown, txtAnywhere.KeyDown, txtArtist.KeyDown, txtTitle.KeyDown, txtFileName.KeyDown
        ' Escape clears the box, which fires its TextChanged and so a new search. Page and arrow
        ' keys are passed to the grid so the user can move through results without leaving the
        ' box.
        If e.KeyCode = Keys.Escape Then
            CType(sender, TextBox).Text = ""
            e.Handled = True
        End If
        If e.KeyCode = Keys.PageUp Then
            e.Handled = True
            iGridLibrary.PerformAction(iGActions.GoPrevPage)
        End If
        If e.KeyCode = Keys.PageDown Then
            e.Handled = True
            iGridLibrary.PerformAction(iGActions.GoNextPage)
        End If
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            iGridLibrary.PerformAction(iGActions.GoPrevRow)
        End If
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            iGridLibrary.PerformAction(iGActions.GoNextRow)
        End If
    End Sub
    Private Sub txtAnywhere_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAnywhere.TextChanged
        ' Each box handler records whether its field is active before requesting a search, and
        ' RowVisibleTest reads these flags to decide which columns to test.
        If txtAnywhere.Text = "" Then
            bSearchAny = False
        Else
            bSearchAny = True
        End If
        Call DoSearchRequest()
    End Sub
    Private Sub txtFileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileName.TextChanged
        If txtFileName.Text = "" Then
            bSearchFileName = False
        Else
            bSearchFileName = True
        End If
        DoSearchRequest()
    End Sub
    Private Sub txtTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        If txtTitle.Text = "" Then
            bSearchTitle = False
        Else
            bSearchTitle = True
        End If
        DoSearchRequest()

    End Sub
    Private Sub txtArtist_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArtist.TextChanged
        If txtArtist.Text = "" Then
            bSearchArtist = False
        Else
            bSearchArtist = True
        End If
        DoSearchRequest()
    End Sub
    Private Sub DoSearchReset()
        ' The six boxes are cleared with searching blocked, then a single search runs for the
        ' emptied state instead of up to six.
        bBlockSearch = True
        txtAnywhere.Text = ""
        txtFilePath.Text = ""
        txtFileName.Text = ""
        txtTitle.Text = ""
        txtArtist.Text = ""
        txtAlbum.Text = ""
        bBlockSearch = False
        DoSearchRequest()
    End Sub
    Private Sub bgwData_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Results are applied only for a run that was not cancelled, since a cancelled run is
        ' followed by the pending request replayed from tmrRequests. The busy indicator and flag
        ' are reset either way.
        If e.Cancelled = False Then
            DoShowVisibleRows()
            DoSelectFirst()
            RefreshStatus()
        End If
        sbBusy.Image = ImageListBusy.Images(0)
        bWorkerBusy = False
    End Sub
    Private Sub tmrRequests_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRequests.Tick
        ' If the worker is still busy, DoSearchRequest cancels it again and sets the flag once
        ' more, so the request keeps retrying on later ticks.
        If bRequestPending = True Then
            bRequestPending = False
            DoSearchRequest()
        End If
    End Sub
    Private Sub txtAlbum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlbum.TextChanged
        If txtAlbum.Text = "" Then
            bSearchAlbum = False
        Else
            bSearchAlbum = True
        End If
        DoSearchRequest()
    End Sub
    Private Sub txtFilePath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilePath.TextChanged
        If txtFilePath.Text = "" Then
            bSearchFilePath = False
        Else
            bSearchFilePath = True
        End If
        DoSearchRequest()
    End Sub
    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        DoShutDownRequest()
    End Sub
    Private Sub DoShutDownRequest()
        ' The prompt is shown unless the ExitPrompt value reads as False, with "1" as the default
        ' when it is absent. Answering No keeps the program running and returns focus to the grid.
        If CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "ExitPrompt", "1")) Then
            Dim reply As MsgBoxResult
            reply = MsgBox("Quit program?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Exit AMPS Media Manager")
            If reply = MsgBoxResult.Cancel Or reply = MsgBoxResult.No Then
                FocusGrid()
                Exit Sub
            End If
        End If
        Call DoShutDown()
    End Sub
    Public Sub DoShutDown()
        ' The source path, grid layout and grouping choice are saved first. Audio is stopped if it
        ' was started, the dictionary worker is asked to cancel, and the RTL flag and settings
        ' file are written before pooled connections are released.
        Me.Cursor = Cursors.WaitCursor
        My.Settings.SourcePath = sSourcePath
        My.Settings.myLayout = iGridLibrary.LayoutObject.Text
        My.Settings.ShowColGroups = bUseGrouping
        My.Settings.Save()
        If bAudioReady Then
            fAudio.AxABAX1.SoundKill()
        End If
        If backgroundDictionary.IsBusy Then
            backgroundDictionary.CancelAsync()
            Application.DoEvents()
        End If
        If bRTL Then
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "RTL", "1")
        Else
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "RTL", "0")
        End If
        ' The settings file holds RTL and what Preferences changed.
        iniLibrary.Commit()
        PooledConnection.ReleaseAll()
        fError.Close()
        Me.Cursor = Cursors.Default
        ' bDoReload picks Restart over Exit, and End then stops the process at once.
        If bDoReload Then
            Application.Restart()
        Else
            Application.Exit()
        End If
        End
    End Sub
Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closes raised by Application.Exit or Restart pass straight through so that DoShutDown's
        ' own exit is not blocked.
        If e.CloseReason = CloseReason.ApplicationExitCall Then
            e.Cancel = False
            Exit Sub
        End If

        If e.CloseReason = CloseReason.WindowsShutDown Then
            Call DoShutDown()
        End If

        If e.CloseReason = CloseReason.ApplicationExitCall Then
            Call DoShutDown()
        End If

        If e.CloseReason = CloseReason.TaskManagerClosing Then
            Call DoShutDown()
        End If

        ' A user close goes through the confirming prompt, while the other listed reasons shut
        ' down directly.
        If e.CloseReason = CloseReason.UserClosing Then
            Call DoShutDownRequest()
        End If

        ' When the user declines the prompt, this cancel keeps the form open. A confirmed quit has
        ' already ended the process inside DoShutDown.
        e.Cancel = True

    End Sub

    Private Sub LaunchSoftReg()
        Dim sCmd As String = ""
        ' The helper is looked for beside the executable. Launch errors are ignored, and a missing
        ' file gets a reinstall message.
        sCmd = Path.Combine(My.Application.Info.DirectoryPath, "abkey.exe")
        If File.Exists(sCmd) = True Then
            Try
                Process.Start(sCmd)
            Catch ex As Exception
            End Try
        Else
            MsgBox("Missing critical files" & vbCrLf & vbCrLf & "Please install AMPS again", MsgBoxStyle.OkOnly, "Application Error")
        End If
    End Sub

    Private Sub LoadRegistration()
        Dim sFXRoot As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\General", "FXRootPath", "C:\AMPS\")
        Dim sRegPath As String = Path.Combine(MapPath("C:\AMPS_47"), "Registration.txt")
        ' When the registration text file is missing, the helper is launched and End stops the
        ' process before Valid is consulted.
        If System.IO.File.Exists(sRegPath) = False Then
            LaunchSoftReg()
            End
        End If
        Dim sMsg As String = Valid()
        ' Valid returns Nothing when there is nothing to report. End follows the exit, as in
        ' DoShutDown, so the rest of Load does not run.
        If sMsg Is Nothing = False Then
            MsgBox(sMsg)
            Application.Exit()
            End
        End If
    End Sub

End Class
