' Scans a chosen folder tree for audio files and records them in the library database. The user
' picks a path, CheckSourcePath validates it, and cmdOK_Click starts RunWizard, which calls
' RunScan. RunScan uses Recurse to walk every reachable subfolder and FillFilesList to collect
' matching file paths into TracksFound. It then reads each file's metadata and either writes it at
' once (Access, SQL Server) or queues it as new or changed and saves the queues in transactions
' (SQLite). Application.DoEvents calls keep the form responsive, so Cancel can set bWizardCancel
' mid-scan, and the loops poll that flag.
Imports System.IO

Public Class frmFolderScan

    Public sScanPath As String
    Public bDirty As Boolean = False

    Private bWizardCancel As Boolean = False
    Private bWizardRefresh As Boolean = False
    ''' <summary>
    ''' Starts True so Cancel closes the form before any scan has run. RunScan sets it False while a
    ''' scan is in progress.
    ''' </summary>
    Private bWizardDone As Boolean = True
    ''' <summary>
    ''' Worklist of folder paths. Recurse appends children while walking it by index, so it ends
    ''' holding the root and every subfolder it could list.
    ''' </summary>
    Private myFolders As New ArrayList

    Private iFileCount As Integer = 0
    Private iNewFileCount As Integer = 0
    ''' <summary>
    ''' Full paths of matching files, filled by FillFilesList and consumed by RunScan.
    ''' </summary>
    Private TracksFound As New List(Of String)
    ''' <summary>
    ''' SQLite only: files with no existing library id, inserted after the scan.
    ''' </summary>
    Private TracksNew As New List(Of clsFile)
    ''' <summary>
    ''' SQLite only: files whose id was found (Index set), saved back after the scan.
    ''' </summary>
    Private TracksUpdate As New List(Of clsFile)

    Private sLastPath As String = ""

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' While a scan runs, the click only raises the cancel flag. The loops see it through their
        ' DoEvents calls and stop early.
        If bWizardDone Then
            Me.Close()
        End If
        bWizardCancel = True
    End Sub

    Private Sub RunWizard()
        frmMain.sbText.Text = "Scanning folders for media..."
        RunScan()
        sbText.Text = ""
        cmdCancel.Text = "Close"
        bWizardDone = True
    End Sub

    ''' <summary>
    ''' Rebuilds the global myFiles, gathers paths through Recurse, then classifies or adds each
    ''' file. Because the save block follows the loop unconditionally, a cancelled scan still saves
    ''' whatever was classified before the cancel.
    ''' </summary>
    Private Sub RunScan()

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        myFiles = Nothing
        myFiles = New clsFiles
        Dim myFile As New clsFile

        Dim sFile As String

        Dim iCount As Integer = 0
        Dim iProgress As Integer = 0
        Dim iTotal As Integer = 0

        Dim iRet As Integer = 0
        bWizardDone = False

        iFileCount = 0
        TracksFound.Clear()
        TracksNew.Clear()
        TracksUpdate.Clear()

        Recurse(sScanPath, myFiles)

        sbProgress.Value = 100
        sbProgress2.Value = 0
        sbProgress2.Visible = True

        iTotal = TracksFound.Count
        iCount = 0

        Dim tmpFile As FileInfo

        For Each sFile In TracksFound

            If bWizardCancel Then
                Exit For
            End If

            ' Get file metadata...
            myFile = New clsFile

            ' A metadata failure is reported, but the loop still goes on to the database step with
            ' this partly filled clsFile.
            Try
                tmpFile = New FileInfo(sFile)
                myFile.GetFSO(tmpFile)
            Catch ex As Exception
                MsgBox(sFile & vbNewLine & "-----" & vbNewLine & ex.Message, , "File Error")
            End Try

            ' Add file to library...
            Try
                Select Case PooledConnection.DatabaseType
                    Case DatabaseTypeEnum.SQLite
                        ' A positive id means the track is already in the library. Zero or less
                        ' marks it as new.
                        Dim iId As Long = GetIdSQLite(myFile)
                        If iId > 0 Then
                            iRet = 0
                            myFile.Index = iId
                            TracksUpdate.Add(myFile)
                        Else
                            iRet = 1
                            TracksNew.Add(myFile)
                        End If

                    Case DatabaseTypeEnum.MSAccess, DatabaseTypeEnum.MSSQL
                        ' These databases get the row written immediately. The returned count
                        ' feeds the new-file total.
                        iRet = AddRow(myFile)
                End Select
                ' Only the Access and SQL Server path sets iRet from AddRow. For SQLite, the 1 set
                ' above counts a queued new track.
                If iRet > 0 Then iNewFileCount += iRet
            Catch ex As Exception
                MsgBox(ex.Message, , "File Error!")
            End Try

            ' Update progress...
            iProgress = (iCount / iTotal) * 100
            ' Progress is taken before iCount is incremented, so with 4 files the bar shows 0, 25,
            ' 50 and 75 inside the loop and reaches 100 only after it.
            sbProgress2.Value = iProgress
            iCount += 1
            Application.DoEvents()

        Next

        sbProgress2.Value = 100
        sbText.Text = ""
        lblFiles.Text = String.Format("{0:n0}", iFileCount)
        lblNewFiles.Text = FormatCount(iNewFileCount)

        ' Save all data...
        Select Case PooledConnection.DatabaseType
            Case DatabaseTypeEnum.SQLite

                ' Cancel is disabled while saving, so a save can't be interrupted halfway.
                cmdCancel.Enabled = False

                sbText.Text = "Saving track data..."
                Application.DoEvents()

                ' Do the updates...
                Dim tmpUpdate As clsFile
                iBufferCount = 0
                ' Updates are written inside a transaction. Only the SQLite branch of the inner
                ' Select does any work.
                TransactionBegin()
                For Each tmpUpdate In TracksUpdate
                    iBufferCount += 1

                    Select Case PooledConnection.DatabaseType
                        Case DatabaseTypeEnum.MSAccess
                        Case DatabaseTypeEnum.MSSQL
                        Case DatabaseTypeEnum.SQLite
                            dbSaveFileInfo(tmpUpdate.Index, tmpUpdate)
                    End Select


                    ' iBufferCount is not reset here. From the 5000th update on, each row closes
                    ' the open transaction and begins a new one, with DoEvents in between.
                    If iBufferCount > 4999 Then
                        TransactionEnd()
                        Application.DoEvents()
                        TransactionBegin()
                    End If
                Next
                TransactionEnd()
                Application.DoEvents()

                ' Do the adds...
                Dim tmpNew As clsFile
                ' New tracks follow the same transaction pattern, after all updates are committed.
                iBufferCount = 0
                TransactionBegin()
                For Each tmpNew In TracksNew
                    iBufferCount += 1

                    Select Case PooledConnection.DatabaseType
                        Case DatabaseTypeEnum.SQLite
                            AddRow(tmpNew)
                        Case DatabaseTypeEnum.MSAccess
                        Case DatabaseTypeEnum.MSSQL
                    End Select

                    If iBufferCount > 4999 Then
                        TransactionEnd()
                        Application.DoEvents()
                        TransactionBegin()
                    End If
                Next
                TransactionEnd()

                sbText.Text = ""
                Application.DoEvents()
                cmdCancel.Enabled = True

            Case Else

        End Select

        ' After a cancel the second bar is hidden instead of being shown as complete.
        If bWizardCancel Then
            sbProgress2.Visible = False
        Else
            sbProgress2.Value = 100
        End If

        If bWizardCancel Then
            lblFolders.Text = "Canceled"
        Else
            lblFolders.Text = FormatFolderCount(myFolders.Count)
        End If

        ' set cursor status...
        Me.Cursor = Cursors.Default
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' 0 gives an empty label, 1 the singular, and larger counts use grouped digits, e.g. 1234
    ''' gives "1,234 new files".
    ''' </summary>
    Private Function FormatCount(ByVal count As Integer) As String
        Select Case count
            Case 0 : Return ""
            Case 1 : Return "1 new file"
            Case Else
                Return String.Format("{0:n0}", count) & " new files"
        End Select
    End Function

    Private Function FormatFolderCount(ByVal count As Integer) As String
        Select Case count
            Case 0 : Return ""
            Case 1 : Return "1 folder"
            Case Else
                Return String.Format("{0:n0}", count) & " folders"
        End Select
    End Function

    ''' <summary>
    ''' Two phases. First a breadth-first listing of all subfolders, then a file collection pass
    ''' over the sorted list. varFiles is only passed on to FillFilesList.
    ''' </summary>
    Public Sub Recurse(ByVal folder As String, ByRef varFiles As clsFiles)
        Dim iCounter As Integer = 0
        Dim myChildren() As String
        Dim iCount As Integer = 0
        Dim iStart As Integer = 0

        myFolders.Clear()
        myFolders.Add(folder)
        sbProgress.Value = 0
        lblFolders.Text = "Reading folders..."
        sbText.Text = "Analyzing folder structure..."
        Application.DoEvents()

        ' iCounter is the next folder to expand. The loop ends when it catches up with the growing
        ' list, so at the end iCounter equals the folder count.
        While Not iCounter = myFolders.Count
            If bWizardCancel Then
                Exit Sub
            End If

            Try
                ' A folder that can't be listed, for example through denied access, adds no
                ' children. The Finally still advances the index, so the walk continues.
                myChildren = System.IO.Directory.GetDirectories(myFolders.Item(iCounter))
                myFolders.AddRange(myChildren)
            Catch ex As Exception
            Finally
                iCounter = iCounter + 1
            End Try

            ' The label is refreshed every 10th folder below 100 and every 25th above, limiting UI
            ' repaint cost on large trees.
            If iCounter < 100 AndAlso iCounter Mod 10 = 0 Then
                bWizardRefresh = True
            ElseIf iCounter > 99 AndAlso iCounter Mod 25 = 0 Then
                bWizardRefresh = True
            End If
            If bWizardRefresh Then
                bWizardRefresh = False
                lblFolders.Text = "Reading folders..." & String.Format("{0:n0}", iCounter)
                Application.DoEvents()
            End If
        End While
        ' Sorting makes the collection pass visit folders in path order instead of discovery
        ' order.
        myFolders.Sort()

        bWizardRefresh = False
        sbProgress.Visible = True
        sbText.Text = "Processing media files..."

        For Each sFolder As String In myFolders
            If bWizardCancel Then
                Exit Sub
            End If

            ' test access...
            Dim blnOK As Boolean = True
            Try
                ' This probes readability only. Unreadable folders are skipped without a message.
                System.IO.Directory.GetFiles(sFolder)
            Catch ex As Exception
                blnOK = False
            End Try

            If blnOK Then FillFilesList(sFolder, varFiles)

            ' iCounter holds the total folder count here. With 200 folders, the 50th iteration
            ' (iCount 50) shows 25 percent.
            iStart = (iCount / iCounter) * 100
            sbProgress.Value = iStart
            iCount = iCount + 1

            ' Below 100 this fires on multiples of 10. The second test also fires at 25 and 75,
            ' then on every multiple of 25 above 100.
            If iCount < 100 AndAlso iCount Mod 10 = 0 Then
                bWizardRefresh = True
            ElseIf iCount > 9 AndAlso iCount Mod 25 = 0 Then
                bWizardRefresh = True
            End If

            If bWizardRefresh Then
                bWizardRefresh = False
                lblFolders.Text = "Scanning folder " & String.Format("{0:n0}", iCount) & " of " & String.Format("{0:n0}", iCounter)
                lblFiles.Text = String.Format("{0:n0}", iFileCount)
                lblNewFiles.Text = FormatCount(iNewFileCount)
                Application.DoEvents()
            End If
        Next

        lblFolders.Text = "Scanning folder " & String.Format("{0:n0}", iCount) & " of " & String.Format("{0:n0}", iCounter)
        lblFiles.Text = String.Format("{0:n0}", iFileCount)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Adds each file in the folder whose lower-cased path ends in a listed extension to
    ''' TracksFound and the running iFileCount. The listed extensions differ, so a file matches at
    ''' most one pattern.
    ''' </summary>
    Public Sub FillFilesList(ByVal folder As String, ByRef varFiles As clsFiles)
        Dim sPattern As String
        Dim sFile As String
        Dim sPath As String
        Dim iCount As Integer = 0

        ' One clsFile is reused for every match. Only its FullPath string is kept, so the reuse
        ' does not alias entries.
        Dim myFile As New clsFile

        ' The folder is listed again for each of the five patterns.
        If folder <> "" Then

            ' Collect music...
            For Each sPattern In New String() {"*.wav", "*.mp3", "*.m4a", "*.mp4", "*.flac"}

                ' The pattern is matched in any letter case, as Windows matches it, also where the
                ' file system tells case apart.
                For Each sFile In System.IO.Directory.GetFiles(folder)
                    If Not LCase(sFile) Like sPattern Then Continue For

                    sPath = folder
                    If sPath.EndsWith("\") Then
                        sPath = sPath.TrimEnd("\"c)
                    End If

                    myFile.Path = folder
                    myFile.Name = Path.GetFileName(sFile)
                    TracksFound.Add(myFile.FullPath)
                    iCount += 1
                    iFileCount += 1

                Next

            Next

        End If

        ' iFileCount is cumulative across folders, so bDirty turns True once any file has been
        ' found in the scan.
        If iFileCount > 0 Then bDirty = True

    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim sPath As String = txtSourcePath.Text

        FolderBrowser.ShowNewFolderButton = False
        FolderBrowser.ShowDialog()

        ' An empty or unchanged selection just returns focus. Only a new folder replaces the text
        ' and is re-validated.
        If FolderBrowser.SelectedPath = "" Then
            txtSourcePath.Focus()
        ElseIf FolderBrowser.SelectedPath = sPath Then
            txtSourcePath.Focus()
        Else
            txtSourcePath.Text = FolderBrowser.SelectedPath
            CheckSourcePath()
        End If

    End Sub

    Private Sub frmScan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        sbProgress.Visible = False
        sbProgress2.Visible = False
        ' Validating on load sets the status icon and the shared source flags from any preset path
        ' text.
        CheckSourcePath()
        sbText.Text = ""
        lblFolders.Text = ""
        lblFiles.Text = ""
        lblNewFiles.Text = ""
        TracksFound.Clear()
    End Sub

    ''' <summary>
    ''' Sets the shared bSourceOnline and sSourcePath from the text box and shows image 0 for a
    ''' valid path or image 1 for an invalid one.
    ''' </summary>
    Private Sub CheckSourcePath()
        Dim sPath As String

        ' Appends a trailing separator ("\" on Windows) to any path longer than one character, so the
        ' stored path always ends in one.
        If txtSourcePath.Text.Length > 1 AndAlso Not txtSourcePath.Text.EndsWith(Path.DirectorySeparatorChar) Then
            txtSourcePath.Text = txtSourcePath.Text & Path.DirectorySeparatorChar
        End If

        ' save the value for next time...
        sPath = txtSourcePath.Text

        If sPath = "" Then
            bSourceOnline = False
        Else
            bSourceOnline = System.IO.Directory.Exists(sPath)
        End If

        ' An invalid path clears sSourcePath and points the folder browser at c:\ for the next
        ' browse.
        If Not bSourceOnline Then
            pbStatus.Image = ImageList1.Images(1)
            sbText.Text = sPath & " is an invalid directory"
            sSourcePath = ""
            FolderBrowser.SelectedPath = "c:\"
        Else
            pbStatus.Image = ImageList1.Images(0)
            sbText.Text = "Ready to scan..."
            sSourcePath = sPath
            FolderBrowser.SelectedPath = sPath
        End If

    End Sub

    ''' <summary>
    ''' DoClear runs only when the text differs from sLastPath. CheckSourcePath then always sets the
    ''' icon again.
    ''' </summary>
    Private Sub txtSourcePath_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourcePath.Validated
        If txtSourcePath.Text = sLastPath Then
            ' do nothing...
        Else
            DoClear()
        End If
        CheckSourcePath()

    End Sub

    Private Sub DoClear()
        pbStatus.Image = Nothing
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim sPath As String = txtSourcePath.Text

        ' The path is re-checked here because the text may have changed since the last validation.
        If IO.Directory.Exists(sPath) Then

            If fError.Visible Then fError.Visible = False

            fAudio.DoHidePreview()

            ' Inputs are locked before the scan, since RunWizard runs synchronously on this form.
            chkAutoFire.Enabled = False
            sScanPath = sPath
            sSourcePath = sPath
            sScanPath = sPath

            txtSourcePath.Enabled = False
            cmdBrowse.Visible = False
            cmdOK.Visible = False

            RunWizard()

            ' With the auto-fire option on, the form closes itself as soon as the scan finishes.
            If bAutoFireWizard Then
                Me.Close()
            End If
        Else
            ' A nonexistent path clears sScanPath and starts no scan.
            sScanPath = ""
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the checkbox into the shared flag that cmdOK_Click reads after a scan.
    ''' </summary>
    Private Sub chkAutoFire_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoFire.CheckedChanged
        bAutoFireWizard = chkAutoFire.Checked
    End Sub

    Private Sub txtSourcePath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSourcePath.TextChanged

    End Sub

End Class
