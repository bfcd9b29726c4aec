' A form that lists the existing library files from a fixed data folder in a grid and lets the
' user pick or type a name for a new library. On load, the grid gets three columns (a hidden
' ordering column, the visible name and the hidden full path). It is then filled with every
' top-level file matching LibraryExtension(), and all rows are selected. Clicking a row or moving
' the current row copies that row's name into the text box. Leaving the text box strips disallowed
' characters, and OK stores the text in the public _DataPath field.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.ComponentModel
Imports TenTec.Windows.iGridLib

Public Class frmNewDatabase

    ''' <summary>
    ''' Counts the rows PopulateGrid adds; if it is still zero after the scan, the application ends.
    ''' </summary>
    Dim iCountLibraries As Integer = 0
    Public _DataPath As String = ""
    Public _FileName As String = ""

    Private Sub frmNewDatabase_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        PrepareGrid()
        PopulateGrid(MapPath("c:\AMPS\MediaManager\data2010"))   'We need all the system libraries available on this workstation
        iGrid.PerformAction(TenTec.Windows.iGridLib.iGActions.SelectAll)

        txtNewName.Text = "NewLibrary"
        txtNewName.Focus()

    End Sub

    Private Sub PrepareGrid()

        Dim _grid As TenTec.Windows.iGridLib.iGrid = Me.iGrid
        With _grid
            ' The rows and columns added here are removed again by the Clear calls below, so the
            ' grid ends with only the three columns defined after them and no rows.
            .Cols.AddRange(2)
            .Rows.AddRange(2)

            .DefaultRow.Height = _grid.GetPreferredRowHeight(True, False)
            .RowMode = True
            .ReadOnly = True
            .RowResizeMode = TenTec.Windows.iGridLib.iGRowResizeMode.None
            .AllowDrop = False
            .Header.AllowPress = False
            .FocusRect = False
            .Rows.Clear()
            .Cols.Clear()

            ' PopulateGrid and CaptureRowName look up cells by these keys, so renaming a key
            ' breaks those lookups.
            Dim _col As iGCol = iGrid.Cols.Add()
            _col.Key = "zOrder"
            _col.Text = ""
            _col.Visible = False
            _col.AllowSizing = False
            _col.Width = 30
            _col.AllowMoving = False

            Dim _col1 As iGCol = iGrid.Cols.Add()
            _col1.Key = "Name"
            _col1.Text = "Existing Media Libraries"
            _col1.Visible = True
            _col1.AllowSizing = True
            _col1.AllowMoving = True


            Dim _col2 As iGCol = iGrid.Cols.Add()
            _col2.Key = "Database"
            _col2.Text = "Database"
            _col2.Visible = False
            _col2.AllowSizing = True
            _col2.AllowMoving = True

            .AutoResizeCols = True

        End With

    End Sub

    Private Sub PopulateGrid(ByVal myPath As String)

        Dim dbPath As String = myPath

        ' Only library files (.mdb, .db3 for SQLite) directly in the folder are listed, not subfolders.
        If My.Computer.FileSystem.DirectoryExists(dbPath) Then
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        dbPath, FileIO.SearchOption.SearchTopLevelOnly, "*" & LibraryExtension())

                Dim newRow As iGRow = iGrid.Rows.Add()
                ' Name shows the file name as trimmed by TrimFSOName, while Database keeps the
                ' full path that was found.
                newRow.Cells("Name").Value = modTasks.TrimFSOName(foundFile)
                newRow.Cells("Database").Value = foundFile
                iCountLibraries += 1
            Next foundFile
        End If

        ' If the folder is missing or holds no matching files, a message box appears and End
        ' terminates the whole application, not just this form.
        If iCountLibraries = 0 Then
            MsgBox("No database to load!", MsgBoxStyle.OkOnly, "Data error")
            End
        End If

    End Sub

    Private Sub txtNewName_Validated(sender As Object, e As EventArgs) Handles txtNewName.Validated

    End Sub

    Private Sub iGrid_Click(sender As Object, e As EventArgs) Handles iGrid.Click
        CaptureRowName()
    End Sub

    Private Sub iGrid_CurRowChanged(sender As Object, e As EventArgs) Handles iGrid.CurRowChanged
        CaptureRowName()
    End Sub

    ''' <summary>
    ''' Shared by the click and current-row handlers; when no row is current, the text box keeps its
    ''' value.
    ''' </summary>
    Private Sub CaptureRowName()

        If iGrid.CurRow Is Nothing Then Exit Sub
        txtNewName.Text = iGrid.CurRow.Cells("Name").Text

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        _DataPath = txtNewName.Text

    End Sub

    Private Sub txtNewName_Validating(sender As Object, e As CancelEventArgs) Handles txtNewName.Validating
        ' An input made only of disallowed characters, such as "!!", leaves the box empty.
        txtNewName.Text = SafeFileName(txtNewName.Text)
    End Sub

    Private Function SafeFileName(ByVal input As String) As String

        Dim text As String = input.Trim()
        ' Only letters, digits and hyphen survive, so "My Lib.v2" becomes "MyLibv2".
        text = System.Text.RegularExpressions.Regex.Replace(text, "[^A-Za-z0-9-]", "")
        ' A name longer than 50 characters is cut to its first 50.
        If text.Length > 50 Then
            text = text.Substring(0, 50)
        End If
        Return text
    End Function

End Class
