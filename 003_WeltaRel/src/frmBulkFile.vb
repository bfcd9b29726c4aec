' Both tools start from SelectedTracks, which reads the library selection afresh on each call.
' Apply changes each MP3's tag on disk and then refreshes its row. Copy/Move first collects the
' options from frmBulk2 and then walks the rows, adding one result line per file to frmBulk3 and
' updating the progress bar as it goes. A failure on one file becomes that file's status and the
' loop goes on. Folders emptied by moves are recycled only after the loop ends.
Imports System.IO
Imports TenTec.Windows.iGridLib

''' <summary>
''' Tools > Bulk: works on the visible tracks selected in the library. Apply writes one ID3v2 value
''' to each MP3 and reads its tags back into the row and the database; Copy/Move asks frmBulk2 for
''' the operation and shows each file's result in frmBulk3. A move links the row and the database to
''' the new location, and can recycle the folders it leaves empty.
''' </summary>
Public Class frmBulkFile

    ''' <summary>
    ''' Hidden rows are skipped, and so are rows that are not of the Normal type, so only visible
    ''' track rows are worked on.
    ''' </summary>
    Private Function SelectedTracks() As List(Of iGRow)
        Dim rows As New List(Of iGRow)
        For Each r As iGRow In frmMain.iGridLibrary.SelectedRows
            If r.Visible AndAlso r.Type = iGRowType.Normal Then rows.Add(r)
        Next
        Return rows
    End Function

    Private Sub frmBulkFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblTracks.Text = SelectedTracks.Count & " selected tracks"
        cmbField.SelectedIndex = 0
        txtTarget.Text = My.Settings.SourcePath
    End Sub

    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Me.Cursor = Cursors.WaitCursor
        For Each r As iGRow In SelectedTracks()
            ' Only files whose FileExt cell reads ".mp3", in any case, are changed. Other selected
            ' files are skipped.
            If r.Cells("FileExt").Text.ToLower = ".mp3" Then
                Dim o As New ID3Tag(Path.Combine(r.Cells("FilePath").Text, r.Cells("FileName").Text))
                ' The field's text is prefixed with "id3v2", so cmbField's entries must be names
                ' the Item setter accepts; any other name throws.
                o.Item("id3v2" & cmbField.Text) = txtValue.Text
                o.DoSaveID3v2()
                ' This runs after DoSaveID3v2, so the row is refreshed from the values just
                ' written.
                modTasks.TaskReadTag(r, True, True, True)
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        FolderBrowser.SelectedPath = txtTarget.Text
        If FolderBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then txtTarget.Text = FolderBrowser.SelectedPath
    End Sub

    Private Sub cmdFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFiles.Click
        If Not Directory.Exists(txtTarget.Text) Then
            MsgBox("Please choose an existing target folder.", MsgBoxStyle.OkOnly, "Bulk File Operations")
            Return
        End If
        Dim fBulk2 As New frmBulk2
        Dim dResult As DialogResult = fBulk2.ShowDialog(Me)
        ' The choices are read before Dispose, while the dialog's controls still exist.
        Dim bMove As Boolean = fBulk2.rbMove.Checked
        Dim bRecycle As Boolean = fBulk2.chkRecycle.Checked
        fBulk2.Dispose()
        ' A cancelled dialog returns before any file is touched.
        If dResult <> Windows.Forms.DialogResult.OK Then Return

        Dim fBulk3 As New frmBulk3
        If bMove Then fBulk3.Text = "Moving Files"
        fBulk3.bBusy = True
        fBulk3.Show(Me)
        Dim rows As List(Of iGRow) = SelectedTracks()
        Dim folders As New List(Of String)
        For i As Integer = 0 To rows.Count - 1
            Dim r As iGRow = rows(i)
            Dim sSource As String = Path.Combine(r.Cells("FilePath").Text, r.Cells("FileName").Text)
            ' The file keeps its name. If a file of that name already exists in the target folder,
            ' Move or Copy throws, and that message becomes the file's status.
            Dim sTarget As String = Path.Combine(txtTarget.Text, r.Cells("FileName").Text)
            Dim sStatus As String
            Try
                If bMove Then
                    File.Move(sSource, sTarget)
                    Dim myFile As New clsFile
                    myFile.GetFSO(New FileInfo(sTarget))
                    ' The row's ID cell ties the database record to the file at its new location.
                    ' Only FilePath changes in the grid, since the name stays the same.
                    dbSaveFileInfo(r.Cells("ID").Value, myFile)
                    r.Cells("FilePath").Value = myFile.Path
                    ' Each source folder is recorded once, and only after a successful move.
                    If Not folders.Contains(Path.GetDirectoryName(sSource)) Then folders.Add(Path.GetDirectoryName(sSource))
                    sStatus = "Moved"
                Else
                    File.Copy(sSource, sTarget)
                    sStatus = "Copied"
                End If
            Catch ex As Exception
                sStatus = ex.Message
            End Try
            With fBulk3.iGridTracks.Rows.Add
                .Cells("Status").Value = sStatus
                .Cells("Title").Value = r.Cells("tag_Title").Text
                .Cells("Source").Value = sSource
                .Cells("Target").Value = sTarget
            End With
            ' For 3 rows, the second file sets the bar to 2 * 100 / 3, which rounds to 67.
            fBulk3.pbProgress.Value = CInt((i + 1) * 100 / rows.Count)
            fBulk3.sbText.Text = (i + 1) & " of " & rows.Count
            ' DoEvents lets frmBulk3 repaint while this loop blocks the UI thread.
            Application.DoEvents()
        Next
        If bRecycle Then
            For Each sFolder As String In folders
                ' Only folders left with no files and no subfolders go to the Recycle Bin.
                If Directory.Exists(sFolder) AndAlso Directory.GetFileSystemEntries(sFolder).Length = 0 Then
                    FileIO.FileSystem.DeleteDirectory(sFolder, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                End If
            Next
        End If
        fBulk3.bBusy = False
        fBulk3.Finished()
    End Sub
End Class
