' Handles the main form's commands for the music library grid: removing or deleting tracks,
' showing file details, editing or playing the current file, saving tag edits, toggling lock and
' sidebar, starting the audio engine, building autocomplete dictionaries, and managing filter
' rules. Most menu items, buttons and toolbar entries call a shared Do... method, so each action
' has one path. The current file path is carried in txtFileInfo, which is read by the details,
' edit and play paths. Filter changes update modFilters and end in DoRefreshFilterDisplay, which
' updates the tooltip and reruns the search. The constructor wires backgroundDictionary so
' dictionaries are built off the UI thread and autocomplete is connected only after a clean
' completion.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.ComponentModel
Imports SharpLibrary
Imports TenTec.Windows.iGridLib
Imports Infragistics.Win.UltraWinToolTip
Imports Microsoft.Win32.Registry
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "File Edit Buttons"

    ''' <summary>
    ''' Removes the selected rows from the library database and from the grid, and when PurgeFile is
    ''' True also sends each file to the Recycle Bin. Remove and delete have separate registry
    ''' prompt flags. Only visible selected rows are acted on, matching the count shown in the
    ''' prompt.
    ''' </summary>
    Private Sub DoDeleteRows(ByVal PurgeFile As Boolean)
        ' Counted before any removal, so the prompt reports only the rows the filter lets through;
        ' for example, 5 selected rows with 2 hidden gives "Delete 3 tracks".
        Dim iVisible As Object = CountVisibleSelectedRows(iGridLibrary)
        If iGridLibrary.SelectedRows.Count > 0 Then
            ' Kept so focus can return near the removed block after later rows shift up.
            Dim iFirstRow As Integer = iGridLibrary.SelectedRows(0).Index
            Dim dResult As Windows.Forms.DialogResult
            Dim bPrompt As Boolean = True
            Select Case PurgeFile
                Case True
                    ' CBool turns the stored "1" or "0" into True or False; the default "1" keeps
                    ' prompting on until the user opts out.
                    bPrompt = CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "DeletePrompt", "1"))
                Case Else
                    bPrompt = CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "RemovePrompt", "1"))
            End Select

            If bPrompt Then
                Dim fConfirm As New frmConfirm2
                Select Case PurgeFile
                    Case True
                        If iGridLibrary.SelectedRows.Count > 1 Then
                            fConfirm.Text = "Remove and Delete Tracks"
                            fConfirm.lblInfo.Text = "Delete " & iVisible & " tracks from the hard drive?"
                        Else
                            fConfirm.Text = "Remove and Delete Track"
                            fConfirm.lblInfo.Text = "Delete track from the hard drive?" & vbCrLf & iGridLibrary.Cells(iFirstRow, "FileName").Text
                        End If
                    Case Else
                        If iGridLibrary.SelectedRows.Count > 1 Then
                            fConfirm.Text = "Remove Tracks"
                            fConfirm.lblInfo.Text = "Remove " & iVisible & " tracks from the library?"
                        Else
                            fConfirm.Text = "Remove Track"
                            fConfirm.lblInfo.Text = "Remove track from the media library?" & vbCrLf & iGridLibrary.Cells(iFirstRow, "FileName").Text
                        End If
                End Select
                fConfirm.ShowDialog()
                ' The hide choice is saved whether the user confirmed or cancelled.
                If fConfirm.chkHideDialog.Checked Then
                    Select Case PurgeFile
                        Case True
                            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "DeletePrompt", "0")
                        Case Else
                            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "RemovePrompt", "0")
                    End Select
                End If
                ' The result is read before Dispose so the disposed form is not touched
                ' afterwards.
                dResult = fConfirm.DialogResult
                fConfirm.Dispose()
            Else
                ' With prompting switched off, the action proceeds as if confirmed.
                dResult = Windows.Forms.DialogResult.OK
            End If

            If dResult <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' Walks backward because RemoveAt shifts the rows after the removed one; going from
            ' the last selection keeps the indices still to visit in place.
            For i As Integer = iGridLibrary.SelectedRows.Count - 1 To 0 Step -1
                With iGridLibrary.SelectedRows(i)
                    If .Visible Then
                        ' The path is built while the row still exists, since its cells are gone
                        ' after RemoveAt.
                        Dim sFullPath As String = BuildFullPath(.Cells("FilePath").Text, .Cells("FileName").Text)
                        ' The database record and grid row are removed before the file is touched,
                        ' so if the file deletion fails the track is already out of the library.
                        DBStuff.dbRemoveTrack(CInt(.Cells("ID").Text))
                        iGridLibrary.Rows.RemoveAt(.Index)
                        If PurgeFile Then
                            If File.Exists(sFullPath) Then
                                Try
                                    ' Sends the file to the Recycle Bin rather than erasing it;
                                    ' only error dialogs are shown, and cancelling one throws,
                                    ' which the Catch reports.
                                    My.Computer.FileSystem.DeleteFile(sFullPath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin, FileIO.UICancelOption.ThrowException)
                                Catch ex As Exception
                                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Could not delete file")
                                End Try
                            Else
                                MsgBox(sFullPath & vbCrLf & "File not found", MsgBoxStyle.OkOnly, "Could not delete file")
                            End If
                        End If
                    End If
                End With
            Next

            ' After the removals, iFirstRow points at the row that followed the deleted block, or
            ' past the end of the grid.
            FocusOnNearestRow(iFirstRow)
            If iGridLibrary.CurRow IsNot Nothing Then
                iGridLibrary.CurRow.Selected = True
                iGridLibrary.CurRow.EnsureVisible()
            End If
        End If
        ' Status and the search collection are refreshed even when nothing was selected.
        RefreshStatus()
        PrepareSearchCollection()
    End Sub

    ''' <summary>
    ''' Searches forward from row for the first visible row, then backward, and clears CurRow when
    ''' none is visible. For example, with 10 rows and row = 10 after the last rows were deleted,
    ''' the forward loop is skipped and the backward search starts at 9.
    ''' </summary>
    Private Sub FocusOnNearestRow(ByVal row As Integer)
        Dim i As Integer = row
        While i < iGridLibrary.Rows.Count
            If iGridLibrary.Rows(i).Visible Then
                iGridLibrary.CurRow = iGridLibrary.Rows(i)
                Return
            End If
            i += 1
        End While
        ' Clamps the start so an index past the end begins at the last row; on an empty grid this
        ' gives -1 and the loop is skipped.
        i = Math.Min(row, iGridLibrary.Rows.Count - 1)
        While i >= 0
            If iGridLibrary.Rows(i).Visible Then
                iGridLibrary.CurRow = iGridLibrary.Rows(i)
                Return
            End If
            i -= 1
        End While
        iGridLibrary.CurRow = Nothing
    End Sub

    Private Sub mnuEditRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditRemove.Click
        DoDeleteRows(False)
    End Sub

    Private Sub mnuEditRemoveDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditRemoveDelete.Click
        DoDeleteRows(True)
    End Sub

    Private Sub btnFileInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileInfo.Click
        DoGetDetails()
    End Sub

    ''' <summary>
    ''' Opens a non-modal detail window for the path in txtFileInfo: files ending in .mp3, in any
    ''' letter case, get the mp3 form and all others the generic form. Empty text or a path shorter
    ''' than six characters returns silently.
    ''' </summary>
    Private Sub DoGetDetails()
        FocusGrid()
        If txtFileInfo.Text = "" Then Exit Sub
        Dim sFile As String = txtFileInfo.Text
        If sFile.Length < 6 Then Exit Sub
        If Not File.Exists(sFile) Then
            MsgBox(sFile & vbCrLf & "File not found", MsgBoxStyle.OkOnly, "File error")
            Return
        End If

        If sFile.ToLower.EndsWith(".mp3") Then
            Dim tFile As New frmFI_mp3
            ' The detail window follows the main form's right-to-left setting.
            If bRTL Then tFile.RightToLeft = Windows.Forms.RightToLeft.Yes
            tFile.myPath = sFile
            ' myPath is assigned before ReadFile is called, and the window is shown only after
            ' reading.
            tFile.ReadFile()
            tFile.Show()
            Return
        Else
            Dim tFile As New frmFI_any
            If bRTL Then tFile.RightToLeft = Windows.Forms.RightToLeft.Yes
            tFile.myPath = sFile
            tFile.ReadFile()
            tFile.Show()
            Return
        End If
    End Sub

#End Region

#Region "Open Database"

    Private Sub DoBeginSelectDatabase()
        DoPickDatabase()
    End Sub

    ''' <summary>
    ''' Lets the user choose another database. Cancel leaves everything as it was. On OK it releases
    ''' pooled connections, sets bDoReload before DoShutDown runs, and then End terminates the
    ''' process at once, so nothing after it executes.
    ''' </summary>
    Private Sub DoPickDatabase()

        Dim myDBDialog As New frmDBSelect
        myDBDialog.ShowDialog()
        If myDBDialog.DialogResult <> Windows.Forms.DialogResult.OK Then
            myDBDialog.Dispose()
            Return
        End If
        myDBDialog.Dispose()

        PooledConnection.ReleaseAll()
        bDoReload = True
        DoShutDown()
        End
    End Sub

#End Region

#Region "File Preview Buttons"

    Private Sub cmdPreviewPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreviewPlay.Click
        DoPlayTrack(False)
    End Sub

    ''' <summary>
    ''' Passes the current path to MediaPlay; empty text does nothing.
    ''' </summary>
    Private Sub DoPreview()
        If txtFileInfo.Text = "" Then Exit Sub
        MediaPlay(txtFileInfo.Text)
        Return
    End Sub

    Private Sub btnFileEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileEdit.Click
        DoEditMusicFile()
    End Sub

    ''' <summary>
    ''' Launches the external sound editor configured in the registry on the current file. The
    ''' "Target" value is a command template in which %file% is replaced by the path; for example,
    ''' editor.exe "%file%" with C:\a.mp3 becomes editor.exe "C:\a.mp3".
    ''' </summary>
    Private Sub DoEditMusicFile()

        Dim sFile As String = ""
        Dim sTarget As String = ""

        sFile = txtFileInfo.Text
        If sFile Is Nothing OrElse sFile = "" Then
            MsgBox("No file to open", MsgBoxStyle.OkOnly, "Unable to Open File")
            Exit Sub
        End If

        ' Paths shorter than six characters are ignored without a message.
        If sFile.Length < 6 Then Exit Sub
        If Not File.Exists(sFile) Then
            MsgBox("File not found", MsgBoxStyle.OkOnly, "Unable to Open File")
            Exit Sub
        End If

        ' SoundEditor is a flag (default "0" = none). Editor settings are read under
        ' AMPS4\Programs, while player settings below use WeltaRel\Programs.
        If Not CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "SoundEditor", "0")) Then
            MsgBox("No Sound Editor Configured.", MsgBoxStyle.OkOnly, "Unable to Open File")
            Exit Sub
        End If
        ' sFile is reused here to hold the command template, not the path.
        sFile = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "Target", "%file%")
        sTarget = sFile.Replace("%file%", txtFileInfo.Text)
        Try
            ' A launch failure from Shell is caught and shown as a message, not raised.
            Shell(sTarget, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox("Unable to launch sound editor", MsgBoxStyle.Critical, "Error opening file")
        End Try

    End Sub

#End Region

#Region "Play Track"

    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlay.Click
        DoPlayTrack(False)
    End Sub

    ''' <summary>
    ''' Plays the current file. If the audio engine is ready, its preview window is tried first, and
    ''' a True result from PlayPreview ends here. Otherwise the registry "Player" value selects the
    ''' launcher; Val turns a missing or non-numeric value into 0, which uses the system default
    ''' through MediaPlay.
    ''' </summary>
    Private Sub DoPlayTrack(ByVal bPreview As Boolean)

        Dim sFile As String = txtFileInfo.Text
        If sFile.Length < 6 Then Exit Sub
        Dim sTarget As String = ""
        If sFile = "" Then Exit Sub

        If bAudioReady Then
            Dim retv As Boolean
            retv = fAudio.PlayPreview(sFile)
            If retv Then
                fAudio.Show()
                Exit Sub
            End If
        End If

        Select Case Val(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "Player", "0"))
            Case Is = 1 'WeltaRel
            Case Is = 2 'Custom
                Dim sPlayer As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayerPath", "")
                ' The default template wraps the path in quotes, so C:\x.mp3 becomes "C:\x.mp3"
                ' and is passed as the arguments to the player at PlayerPath.
                sTarget = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayParams", """%file%""")
                sTarget = sTarget.Replace("%file%", sFile)
                MediaPlay2(sPlayer, sTarget)
                Exit Sub
            Case Else ' 0 os windows default
                MediaPlay(sFile)
        End Select

    End Sub

#End Region

#Region "AutoPreview"

    ''' <summary>
    ''' Returns focus to the grid after the checkbox is toggled.
    ''' </summary>
    Private Sub chkAutoPreview_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoPreview.CheckedChanged
        FocusGrid()
    End Sub

#End Region

#Region "Sidebar Panel"
    Private Sub btnSideShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSideShow.Click
        SetSideBarMode(True)
    End Sub

    Private Sub btnSideHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSideHide.Click
        SetSideBarMode(False)
    End Sub

    ''' <summary>
    ''' The menu's check state before the click decides the new setting: checked means the sidebar
    ''' turns off. The setting is saved and then applied.
    ''' </summary>
    Private Sub mnuViewSideBar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewSideBar.Click
        If mnuViewSideBar.Checked = True Then
            My.Settings.bSideBar = False
        Else
            My.Settings.bSideBar = True
        End If
        SetSideBarMode(My.Settings.bSideBar)
    End Sub

#End Region

#Region "ID3 Tag Detail"

    ''' <summary>
    ''' Shows the tag name and new value in a Yes/No box and writes the tag to the selected tracks
    ''' only on Yes.
    ''' </summary>
    Private Sub ConfirmUpdate(ByVal TagName As Object, ByVal value As Object)
        Dim iResponse As Integer
        iResponse = MsgBox("Save " & vbCrLf & TagName & " = " & value, MsgBoxStyle.YesNo, "Confirm update")
        If iResponse = MsgBoxResult.Yes Then
            UpdateID3TagsFromSelection(CStr(TagName), CStr(value))
        Else
            Return
        End If
    End Sub

    ''' <summary>
    ''' All five tag boxes share sOriginalValue: each GotFocus records its box's text so the
    ''' matching Validated handler can tell whether it changed.
    ''' </summary>
    Private Sub txtTagTitle_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagTitle.GotFocus
        sOriginalValue = txtTagTitle.Text
    End Sub
    Private Sub txtTagTitle_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagTitle.Validated
        ' While the grid is locked, tag edits are not offered for saving.
        If bGridLocked Then Exit Sub
        ' An update is offered when the text changed or when the box was empty on entry, so
        ' leaving an empty box unchanged still asks.
        If sOriginalValue = "" OrElse txtTagTitle.Text <> sOriginalValue Then
            ConfirmUpdate("id3v2Title", txtTagTitle.Text)
            ' Focus returns to the grid and the row is refreshed whether the user answered Yes or
            ' No.
            FocusGrid()
            DoRowRefresh()
        End If
    End Sub

    Private Sub txtTagArtist_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagArtist.GotFocus
        sOriginalValue = txtTagArtist.Text
    End Sub
    Private Sub txtTagArtist_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagArtist.Validated
        If bGridLocked Then Exit Sub
        If sOriginalValue = "" OrElse txtTagArtist.Text <> sOriginalValue Then
            ConfirmUpdate("id3v2Artist", txtTagArtist.Text)
            FocusGrid()
            DoRowRefresh()
        End If
    End Sub

    Private Sub txtTagAlbum_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagAlbum.GotFocus
        sOriginalValue = txtTagAlbum.Text
    End Sub
    Private Sub txtTagAlbum_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagAlbum.Validated
        If bGridLocked Then Exit Sub
        If sOriginalValue = "" OrElse txtTagAlbum.Text <> sOriginalValue Then
            ConfirmUpdate("id3v2Album", txtTagAlbum.Text)
            FocusGrid()
            DoRowRefresh()
        End If
    End Sub

    Private Sub txtTagYear_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagYear.GotFocus
        sOriginalValue = txtTagYear.Text
    End Sub
    Private Sub txtTagYear_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagYear.Validated
        If bGridLocked Then Exit Sub
        If sOriginalValue = "" OrElse txtTagYear.Text <> sOriginalValue Then
            ConfirmUpdate("id3v2Year", txtTagYear.Text)
            FocusGrid()
            DoRowRefresh()
        End If
    End Sub

    Private Sub txtTagComment_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagComment.GotFocus
        sOriginalValue = txtTagComment.Text
    End Sub
    Private Sub txtTagComment_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTagComment.Validated
        If bGridLocked Then Exit Sub
        If sOriginalValue = "" OrElse txtTagComment.Text <> sOriginalValue Then
            ConfirmUpdate("id3v2Comments", txtTagComment.Text)
            FocusGrid()
            DoRowRefresh()
        End If
    End Sub

#End Region

#Region "EditMode"
    ''' <summary>
    ''' The menu's check state becomes the lock flag directly: checked means locked.
    ''' </summary>
    Private Sub mnuEditEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditEdit.Click
        If mnuEditEdit.Checked Then bGridLocked = True Else bGridLocked = False
        SetLockMode()
    End Sub
    ''' <summary>
    ''' Paints column index 3 red for data rows whose Valid cell is "1"; RowIndex -1 is excluded so
    ''' header cells are not checked.
    ''' </summary>
    Private Sub iGridLibrary_CellDynamicFormatting(ByVal sender As Object, ByVal e As iGCellDynamicFormattingEventArgs) Handles iGridLibrary.CellDynamicFormatting

        If e.ColIndex = 3 AndAlso e.RowIndex > -1 Then
            Dim bValid As String = iGridLibrary.Cells(e.RowIndex, "Valid").Text
            If iGridLibrary.Cells(e.RowIndex, "Valid").Text = "1" Then
                e.BackColor = Color.Red
            End If
        End If

    End Sub
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click
        DoEditMusicFile()
    End Sub

    ''' <summary>
    ''' Keeps txtFileInfo 16 pixels narrower than the panel, with a panel width floor of 40 so the
    ''' box is never narrower than 24.
    ''' </summary>
    Private Sub ugFilePanel_Layout(ByVal sender As Object, ByVal e As LayoutEventArgs) Handles ugFilePanel.Layout
        Dim iWidth As Integer = ugFilePanel.Width
        If iWidth < 40 Then iWidth = 40
        txtFileInfo.Width = iWidth - 16
    End Sub
#End Region

#Region "Diagnostics Start Audio Engine"
    ' from activex panel
    Public Sub StartOCX()
        ' Reads the device number and mode from the registry and initialises the audio control.
        ' "Stereo" passes 2048 as the second argument and every other mode passes 1024. "MonoL"
        ' and "MonoR" select split modes, and anything else, including the default "Mono", selects
        ' Mono.
        Dim success As Boolean = False
        Dim myDevice As Integer
        Dim myMode As String

        Dim fNotify As New frmNotify
        fNotify.lblInfo.Text = "Initializing Audio Engine..."
        fNotify.Show(Me)
        ' Refresh forces the notice to paint before SoundInit occupies the UI thread.
        fNotify.Refresh()

        myDevice = CInt(Val(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AudioDevice", "0")))
        myMode = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AudioMode", "Mono")

        Select Case myMode
            Case Is = "Stereo"
                success = fAudio.AxABAX1.SoundInit(myDevice, 2048, 3)
                myAudioMode = AudioMode.Stereo
            Case Is = "MonoL"
                success = fAudio.AxABAX1.SoundInit(myDevice, 1024, 3)
                myAudioMode = AudioMode.MonoSplitLeft
            Case Is = "MonoR"
                success = fAudio.AxABAX1.SoundInit(myDevice, 1024, 3)
                myAudioMode = AudioMode.MonoSplitRight
            Case Else
                success = fAudio.AxABAX1.SoundInit(myDevice, 1024, 3)
                myAudioMode = AudioMode.Mono
        End Select

        ' bAudioReady decides whether DoPlayTrack tries the internal engine first.
        bAudioReady = success

        fNotify.Dispose()
        Return

    End Sub

#End Region

    Private Sub PlayToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PlayToolStripMenuItem.Click
        DoPlayTrack(False)
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EditToolStripMenuItem.Click
        DoEditMusicFile()
    End Sub

    Private Sub FileDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileDetailsToolStripMenuItem.Click
        DoGetDetails()
    End Sub

    Private Sub chkLocked_Click(sender As Object, e As EventArgs) Handles chkLocked.Click
        ' Toggles the lock flag without reading the checkbox state, then applies it and returns
        ' focus to the grid.
        If Not bGridLocked Then
            bGridLocked = True
        Else
            bGridLocked = False
        End If
        SetLockMode()
        FocusGrid()
    End Sub

#Region "Possible Dictionary Library Actions"
    ' populates the dictionaries with existing values.
    ' refresh must be confirmed.
    Private Sub BuildDictionaries()
        ' Both dictionaries are cleared before the flags are checked, so a disabled dictionary
        ' ends up empty.
        modCCD.ccdArtist.Clear()
        modCCD.ccdAlbum.Clear()

        ' With neither auto flag set, no grid rows are read.
        If Not (bAutoAlbum Or bAutoArtist) Then Exit Sub
        ' This runs on the worker thread, so the grid rows are read on the UI thread.
        Me.Invoke(New MethodInvoker(AddressOf AddGridRowsToDictionaries))

    End Sub

    ''' <summary>
    ''' Adds each grid row's album and artist text to the dictionaries the flags enable. Invoke
    ''' blocks the worker until this loop finishes on the UI thread.
    ''' </summary>
    Private Sub AddGridRowsToDictionaries()
        For Each myrow As iGRow In iGridLibrary.Rows
            If bAutoAlbum Then modCCD.DictionaryAlbumAdd(myrow.Cells("tag_Album").Text)
            If bAutoArtist Then modCCD.DictionaryArtistAdd(myrow.Cells("tag_Artist").Text)
        Next
    End Sub

    ''' <summary>
    ''' Runs on the worker thread; the year dictionary is built whether or not the album or artist
    ''' flags are set.
    ''' </summary>
    Public Sub backgroundDictionary_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        BuildDictionaries()
        modCCD.BuildDictionaryYear()
    End Sub

    ''' <summary>
    ''' A cancelled or failed run leaves bDictionaryReady unchanged and autocomplete unconnected.
    ''' </summary>
    Public Sub backgroundDictionary_RunWorkerCompleted(ByVal sender As Object _
    , ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' this runs on the UI thread 
        If Not e.Cancelled AndAlso e.Error Is Nothing Then
            modCCD.bDictionaryReady = True
            ConnectAutoComplete()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Both workers are created after InitializeComponent. backgroundDictionary supports
    ''' cancellation but not progress, and its handlers are attached here with AddHandler.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        bgwData = New System.ComponentModel.BackgroundWorker
        backgroundDictionary = New System.ComponentModel.BackgroundWorker
        backgroundDictionary.WorkerReportsProgress = False
        backgroundDictionary.WorkerSupportsCancellation = True
        AddHandler backgroundDictionary.DoWork, AddressOf backgroundDictionary_DoWork
        AddHandler backgroundDictionary.RunWorkerCompleted, AddressOf backgroundDictionary_RunWorkerCompleted
    End Sub

#Region "Filters"

    Private Sub btnFilterClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilterClear.Click
        DoClearFilters()
    End Sub

    ''' <summary>
    ''' Removes every filter rule from last to first, clears the summary text, marks the filter as
    ''' none and reruns the search through DoRefreshFilterDisplay.
    ''' </summary>
    Private Sub DoClearFilters()
        modFilters.bFilterNone = True
        If modFilters.FilterRules.Count > 0 Then
            For i As Integer = modFilters.FilterRules.Count - 1 To 0 Step -1
                modFilters.FilterRules.Remove(i)
            Next
        End If
        modFilters.sFilterText = ""
        DoRefreshFilterDisplay()
    End Sub

    Private Sub btnSearchReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearchReset.Click
        DoSearchReset()
    End Sub

    Private Sub btnFilterSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilterSet.Click
        DoSetFilters()
    End Sub

    ''' <summary>
    ''' The modal dialog edits FilterRules directly. bFilterNone is cleared only when rules remain,
    ''' and is left as it was when the dialog ends with none.
    ''' </summary>
    Private Sub DoSetFilters()
        Dim fFilters As New frmRXFilters
        fFilters.ShowDialog()
        If modFilters.FilterRules.Count > 0 Then
            modFilters.bFilterNone = False
        End If
        fFilters.Dispose()
        DoRefreshFilterDisplay()
    End Sub

    ''' <summary>
    ''' Adds an artist rule from the menu's Tag: an empty Tag makes a Blank rule, any other value a
    ''' Contains rule. The summary is then rebuilt from all rules, one "DataName DataDesc" line
    ''' each, so a rule named "Artist" gives a line beginning "Artist ".
    ''' </summary>
    Private Sub mnuFilterAddArtistContains_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFilterAddArtistContains.Click
        Dim myRule As New FilterRule
        myRule.DataName = "Artist"
        myRule.DataCol = "tag_artist"
        If mnuFilterAddArtistContains.Tag = "" Then
            myRule.Rule = FilterRuleType.Blank
        Else
            myRule.Rule = FilterRuleType.Contains
        End If
        myRule.Custom = False
        myRule.DataValue = CStr(mnuFilterAddArtistContains.Tag)
        modFilters.FilterRules.Add(myRule)
        modFilters.iFilterCount = modFilters.FilterRules.Count
        modFilters.sFilterText = ""
        If modFilters.FilterRules.Count > 0 Then
            For i As Integer = 0 To modFilters.FilterRules.Count - 1
                Dim sDesc As String = ""
                sDesc = modFilters.FilterRules(i).DataDesc
                sDesc = modFilters.FilterRules(i).DataName & " " & sDesc
                modFilters.sFilterText = modFilters.sFilterText & sDesc & vbCrLf
            Next
        Else
            modFilters.sFilterText = ""
        End If
        modFilters.bFilterNone = False
        DoRefreshFilterDisplay()
    End Sub

    ''' <summary>
    ''' Same pattern as the contains rule above, with Equals for a non-empty Tag and Blank for an
    ''' empty one.
    ''' </summary>
    Private Sub mnuFilterAddArtistIs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFilterAddArtistIs.Click
        Dim myRule As New FilterRule
        myRule.DataName = "Artist"
        myRule.DataCol = "tag_artist"
        If mnuFilterAddArtistIs.Tag = "" Then
            myRule.Rule = FilterRuleType.Blank
        Else
            myRule.Rule = FilterRuleType.Equals
        End If
        myRule.Custom = False
        myRule.DataValue = CStr(mnuFilterAddArtistIs.Tag)
        modFilters.FilterRules.Add(myRule)
        modFilters.iFilterCount = modFilters.FilterRules.Count
        modFilters.sFilterText = ""
        If modFilters.FilterRules.Count > 0 Then
            For i As Integer = 0 To modFilters.FilterRules.Count - 1
                Dim sDesc As String = ""
                sDesc = modFilters.FilterRules(i).DataDesc
                sDesc = modFilters.FilterRules(i).DataName & " " & sDesc
                modFilters.sFilterText = modFilters.sFilterText & sDesc & vbCrLf
            Next
        Else
            modFilters.sFilterText = ""
        End If
        modFilters.bFilterNone = False
        DoRefreshFilterDisplay()
    End Sub

    ''' <summary>
    ''' Same pattern for the album column: Equals for a non-empty Tag, Blank for an empty one.
    ''' </summary>
    Private Sub mnuFilterAddAlbumIs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFilterAddAlbumIs.Click
        Dim myRule As New FilterRule
        myRule.DataName = "Album"
        myRule.DataCol = "tag_album"
        If mnuFilterAddAlbumIs.Tag = "" Then
            myRule.Rule = FilterRuleType.Blank
        Else
            myRule.Rule = FilterRuleType.Equals
        End If
        myRule.Custom = False
        myRule.DataValue = CStr(mnuFilterAddAlbumIs.Tag)
        modFilters.FilterRules.Add(myRule)
        modFilters.iFilterCount = modFilters.FilterRules.Count
        modFilters.sFilterText = ""
        If modFilters.FilterRules.Count > 0 Then
            For i As Integer = 0 To modFilters.FilterRules.Count - 1
                Dim sDesc As String = ""
                sDesc = modFilters.FilterRules(i).DataDesc
                sDesc = modFilters.FilterRules(i).DataName & " " & sDesc
                modFilters.sFilterText = modFilters.sFilterText & sDesc & vbCrLf
            Next
        Else
            modFilters.sFilterText = ""
        End If
        modFilters.bFilterNone = False
        DoRefreshFilterDisplay()
    End Sub

    Private Sub mnuFilterClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFilterClear.Click
        DoClearFilters()
    End Sub

    ''' <summary>
    ''' Shows the current summary as the filter label's tooltip, then DoSearchRequest applies the
    ''' rules.
    ''' </summary>
    Private Sub DoRefreshFilterDisplay()
        Dim ttInfo As New UltraToolTipInfo
        ttInfo.ToolTipText = modFilters.sFilterText
        UltraToolTips.SetUltraToolTip(lblFilter, ttInfo)
        DoSearchRequest()
    End Sub

    ''' <summary>
    ''' Builds the filter menu items from their Tag values. The contains and album items are hidden
    ''' when their Tag is empty, while "Artist is" stays visible and offers a blank-artist filter
    ''' instead.
    ''' </summary>
    Private Sub DoRefreshArtistFilter()
        With mnuFilterAddArtistContains
            If .Tag = "" Then
                .Visible = False
            Else
                .Text = "Set Filter: Artist contains " & .Tag
                .Visible = True
            End If
        End With
        With mnuFilterAddArtistIs
            If .Tag = "" Then
                .Visible = True
                .Text = "Set Filter: Artist is blank."
            Else
                .Visible = True
                .Text = "Set Filter: Artist is " & .Tag
            End If
        End With
        With mnuFilterAddAlbumIs
            If .Tag = "" Then
                .Visible = False
            Else
                .Text = "Set Filter: Album is " & .Tag
                .Visible = True
            End If
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Counts only selected rows that are visible, so rows hidden by filtering are left out of
    ''' prompts.
    ''' </summary>
    Private Function CountVisibleSelectedRows(ByVal mygrid As iGrid) As Integer
        Dim iCount As Integer = 0
        For Each myRow As iGRow In mygrid.SelectedRows
            If myRow.Visible Then
                iCount += 1
            End If
        Next
        Return iCount
    End Function

    Private Sub mnuFileDataSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileDataSelect.Click
        DoBeginSelectDatabase()
    End Sub

    Private Sub mnuFileDataClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileDataClear.Click
        DoClearAllData()
    End Sub

    Private Sub mnuHelpShowHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelpShowHelp.Click
        DoShowHelp()
    End Sub

    ''' <summary>
    ''' While bHelpBusy is True, further calls do nothing, so only one help window is opened.
    ''' </summary>
    Private Sub DoShowHelp()
        If Not bHelpBusy Then
            bHelpBusy = True
            Dim fHelp As New frmHelp
            fHelp.Show()
        End If
    End Sub

End Class
