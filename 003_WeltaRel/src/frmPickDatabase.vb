' Lists the library database files found in one data folder so the user can pick one. On load the
' grid's columns are built first, because rows are filled by addressing cells through column keys;
' then one row is added per file and the rows are sorted. Moving the current row copies its name
' and full path into the public fields, which a caller reads after a double-click closes the form
' with OK. If no files are found, the application ends.
Imports System
Imports System.Collections.Generic
Imports TenTec.Windows.iGridLib
Imports TenTec.Windows

Public Class frmPickDatabase
    ''' <summary>
    ''' Counts the rows PopulateGrid adds. It is never reset, so it reflects a single fill.
    ''' </summary>
    Dim iCountLibraries As Integer = 0
    ''' <summary>
    ''' Set from the visible Name cell of the current row, not from a folder path.
    ''' </summary>
    Public _DataPath As String = ""
    ''' <summary>
    ''' Full path of the chosen file, as returned by GetFiles.
    ''' </summary>
    Public _FileName As String = ""

    Private Sub frmPickDatabase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrepareGrid()

        PopulateGrid(MapPath("c:\AMPS\MediaManager\data2010"))

        iGrid.PerformAction(iGActions.SortColAscending)
    End Sub


    Private Sub PrepareGrid()
        With iGrid
            .Cols.AddRange(2)
            .Rows.AddRange(2)
            .DefaultRow.Height = .GetPreferredRowHeight(True, False)

            .RowMode = True
            .ReadOnly = True
            .RowResizeMode = iGRowResizeMode.Disabled
            .AllowDrop = False
            .Header.AllowPress = False

            .FocusRect = False

            .Rows.Clear()
            .Cols.Clear()


            Dim colZOrder As iGCol = iGrid.Cols.Add()
            With colZOrder
                .Key = "zOrder"
                .Text = ""
                .Visible = False
                .AllowSizing = False
                .Width = 30
                .AllowMoving = False
            End With

            Dim colName As iGCol = iGrid.Cols.Add()
            With colName
                .Key = "Name"
                .Text = "Media Library"
                .Visible = True
                .AllowSizing = True
                .AllowMoving = True
            End With

            ' Hidden column that keeps the full path behind each displayed name.
            Dim colDatabase As iGCol = iGrid.Cols.Add()
            With colDatabase
                .Key = "Database"
                .Text = "Database"
                .Visible = False
                .AllowSizing = True
                .AllowMoving = True
            End With

            .AutoResizeCols = True


        End With

    End Sub

    Private Sub PopulateGrid(myPath As String)
        ' Only top-level library files (*.mdb; *.db3 for SQLite) are listed; a missing folder makes
        ' GetFiles throw before the empty check.
        For Each strName As String In My.Computer.FileSystem.GetFiles( _
    myPath, FileIO.SearchOption.SearchTopLevelOnly, "*" & LibraryExtension())
            Dim rowX As iGRow = iGrid.Rows.Add()

            rowX.Cells("Name").Value = TrimFSOName(strName)
            rowX.Cells("Database").Value = strName
            iCountLibraries += 1    'Added at least 1
        Next

        ' End stops the whole program, not only this dialog.
        If iCountLibraries = 0 Then
            MsgBox("No database to load!", , "Data error")
            End
        End If

    End Sub

    Private Sub iGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles iGrid.Click

    End Sub

    Private Sub iGrid_CurRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles iGrid.CurRowChanged
        _DataPath = Me.iGrid.CurRow.Cells("Name").Text
        _FileName = Me.iGrid.CurRow.Cells("Database").Text


    End Sub

    Private Sub iGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles iGrid.DoubleClick
        ' On a modal form, setting DialogResult closes it and returns OK to the caller.
        Dialogresult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    End Sub
End Class
