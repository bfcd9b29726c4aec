' Lets the user view, add, remove, clear, load and save the shared FilterRules list through a
' grid. Each handler here that changes the list then calls DoEnumFilters. DoEnumFilters rebuilds
' the grid from scratch and refreshes the module-wide sFilterText and bFilterNone values; the
' handlers themselves update iFilterCount. The grid keeps hidden copies of each rule's fields and
' a Remove hyperlink column run by the attached iGHyperlinkCellManager. Each row's hidden
' FilterKey cell records the rule's position in the list, and that value is what removal passes to
' FilterRules.Remove.
Imports TenTec.Windows.iGridLib

Public Class frmRXFilters
    ''' <summary>
    ''' The hyperlink manager is attached to the grid on load; its events decide which cells act as
    ''' links and handle clicks on them.
    ''' </summary>
    Private WithEvents HCM As New iGHyperlinkCellManager

    Private Sub frmRXFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The columns must exist before the manager is attached and before DoEnumFilters fills
        ' rows by column key.
        PrepareGrid()
        HCM.Attach(iGrid)
        DoEnumFilters()
    End Sub
    Private Sub PrepareGrid()
        iGrid.SuspendLayout()

        With iGrid
            .Cols.AddRange(3)
            .Rows.AddRange(3)
            ' The temporary rows and columns give the grid content to measure, so the default row
            ' height comes from a real preferred height before the placeholders are cleared.
            .DefaultRow.Height = .GetPreferredRowHeight(True, True)
            .Rows.Clear()
            .Cols.Clear()
        End With

        With iGrid
            Dim oCol As iGCol
            ' DoEnumFilters and the link handlers address cells by these column keys; only Data,
            ' Value and the Remove link are visible.
            oCol = .Cols.Add
            With oCol
                .Key = "FilterKey"
                .Text = "Key"
                .Visible = False
            End With
            oCol = .Cols.Add
            With oCol
                .Key = "FilterName"
                .Text = "Data"
            End With
            oCol = .Cols.Add
            With oCol
                .Key = "FilterCol"
                .Visible = False
            End With
            oCol = .Cols.Add
            With oCol
                .Key = "FilterRule"
                .Visible = False
            End With
            oCol = .Cols.Add
            With oCol
                .Key = "FilterValue"
                .Visible = False
            End With
            oCol = .Cols.Add
            With oCol
                .Key = "Value"
                .Text = "Value"
            End With
            oCol = .Cols.Add
            With oCol
                .Key = "Remove"
                .Text = ""
                .Width = 60
                .AllowSizing = False
            End With
            .RowMode = True
            .AutoResizeCols = True
        End With
        iGrid.ResumeLayout()
    End Sub

    Private Sub HCM_CellIsLink(ByVal sender As Object, ByVal e As iGHyperlinkCellManager.iGHCMCellIsLinkEventArgs) Handles HCM.CellIsLink
        ' Only cells in the Remove column are drawn and clickable as links, so clicking a data
        ' cell does nothing.
        If e.Cell.ColKey = "Remove" Then
            e.IsLink = True
        Else
            e.IsLink = False
        End If
    End Sub

    Private Sub HCM_CellLinkClick(ByVal sender As Object, ByVal e As iGHyperlinkCellManager.iGHCMCellLinkClickEventArgs) Handles HCM.CellLinkClick
        Dim iRule As Integer = 0
        ' The clicked row's hidden FilterKey cell holds the position the row had when the grid was
        ' last built, and the grid is rebuilt after each removal so the value matches the list.
        iRule = iGrid.Cells(e.Cell.RowIndex, "filterkey").Value
        FilterRules.Remove(iRule)
        iFilterCount = FilterRules.Count
        DoEnumFilters()
    End Sub
    Private Sub DoAddFilter()
        Dim oFrm As New frmEditRx
        ' The edit dialog opens with rule 1 preset as its starting choice.
        oFrm._FilterRule = 1
        oFrm.ShowDialog()
        If oFrm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim oRX As New FilterRule
            oRX.DataName = oFrm._FilterName
            oRX.DataCol = oFrm._FilterCol
            oRX.Rule = oFrm._FilterRule
            oRX.DataValue = oFrm._FilterValue
            ' Validate runs on the filled rule before it joins the shared list.
            oRX.Validate()
            FilterRules.Add(oRX)
            iFilterCount = FilterRules.Count
        End If
        ' The dialog's values are read before Dispose; the grid is rebuilt even on cancel, which
        ' leaves it as it was.
        oFrm.Dispose()
        DoEnumFilters()
    End Sub

    Private Sub iGrid_RequestEdit(ByVal sender As Object, ByVal e As iGRequestEditEventArgs) Handles iGrid.RequestEdit
        ' Cancelling default editing keeps every cell read-only, so the list changes only through
        ' the buttons and the Remove links.
        e.DoDefault = False
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If iGrid.Rows.Count < 1 OrElse iGrid.CurRow Is Nothing Then Exit Sub
        FilterRules.Remove(iGrid.CurRow.Cells("filterkey").Value)
        iFilterCount = FilterRules.Count
        DoEnumFilters()
    End Sub

    Private Sub DoEnumFilters()
        iGrid.Rows.Clear()
        Dim sRX As String = ""
        Dim sTxt As String = ""
        If FilterRules.Count > 0 Then
            For i As Integer = 0 To FilterRules.Count - 1
                sRX = ""
                With iGrid.Rows.Add
                    ' The key is the loop position, so the keys always run 0, 1, 2 and so on in
                    ' list order.
                    .Cells("FilterKey").Value = i
                    .Cells("FilterName").Value = FilterRules(i).DataName
                    .Cells("FilterCol").Value = FilterRules(i).DataCol
                    .Cells("FilterRule").Value = FilterRules(i).Rule
                    .Cells("FilterValue").Value = FilterRules(i).DataValue
                    .Cells("Remove").Value = "Remove"
                    sRX = FilterRules(i).DataDesc
                    .Cells("Value").Value = sRX
                    ' Each rule adds one "name description" line to the summary; for rules A and B
                    ' with descriptions d1 and d2, sFilterText becomes "A d1" and "B d2", each
                    ' followed by a newline.
                    sRX = FilterRules(i).DataName & " " & sRX
                    sTxt &= sRX & vbNewLine
                End With
            Next
            sFilterText = sTxt
            bFilterNone = False
        Else
            sTxt = "No filters defined."
            ' With no rules the summary is emptied, so bFilterNone is True exactly when the list
            ' is empty after this call.
            sFilterText = ""
            bFilterNone = True
        End If
    End Sub

    Private Sub DoLoadFilters()
        Dim oDlg As New OpenFileDialog
        With oDlg
            .Filter = "XML Files | *.xml"
            .InitialDirectory = MapPath("C:\AMPS\MediaManager\filters")
        End With
        If oDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The loaded list replaces FilterRules as a whole instead of being merged into the
            ' current rules.
            FilterRules = FilterList.LoadFile(oDlg.FileName)
            iFilterCount = FilterRules.Count
            DoEnumFilters()
        End If
    End Sub

    Private Sub DoSaveFilters()
        Dim oDlg As New SaveFileDialog
        Dim oWrite As IO.StreamWriter
        With oDlg
            .Filter = "XML Files | *.xml"
            .InitialDirectory = MapPath("C:\AMPS\MediaManager\filters")
        End With
        If oDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Opening a StreamWriter on an existing path overwrites that file, and Close flushes
            ' the XML to disk.
            oWrite = New System.IO.StreamWriter(oDlg.FileName)
            oWrite.Write(FilterRules.ToXML)
            oWrite.Close()
        End If
    End Sub

    Private Sub btLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLoad.Click
        DoLoadFilters()
    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        DoSaveFilters()
    End Sub

    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        DoClearFilters()
    End Sub
    Private Sub DoClearFilters()
        If FilterRules.Count > 0 Then
            ' The loop walks from the last position down to 0 and calls Remove once for each entry
            ' counted at the start.
            For i As Integer = FilterRules.Count - 1 To 0 Step -1
                FilterRules.Remove(i)
            Next
        End If
        iFilterCount = FilterRules.Count
        DoEnumFilters()
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        DoAddFilter()
    End Sub
End Class
