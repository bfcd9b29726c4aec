' Shows a dialog for building one filter rule, in which the user picks a field from a grid, picks
' a comparison with radio buttons and types a value. The caller's choices pass through the public
' fields, which the load handler and LockPreview read and which the grid, radio and text box
' handlers write back. Each radio click calls LockPreview with a rule index, and LockPreview moves
' the shared value box beside that button and fills it. When the regular expression rule is
' checked, validation refuses to let focus leave the box until the pattern compiles.
Imports System.Text.RegularExpressions
Public Class frmEditRx

    ''' <summary>
    ''' Public so the caller can preset them before showing the form and read them afterwards; -1 as
    ''' the rule index matches no case in LockPreview, so the value box is left untouched.
    ''' </summary>
    Public _FilterName As String = ""
    Public _FilterCol As String = ""
    Public _FilterRule As Integer = -1
    Public _FilterValue As String = ""

    ''' <summary>
    ''' Holds the last pattern that compiled in TestRegEx, with case ignored; this form only builds
    ''' it as a check.
    ''' </summary>
    Private oRegEx As Regex = Nothing

    ''' <summary>
    ''' The order matters: the grid needs its columns before rows can be added, and LockPreview must
    ''' run last so the value box reflects the preset rule and value.
    ''' </summary>
    Private Sub frmEditRx_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.lblRegExSamples.Visible = False
        PrepareGrid()
        PopulateGrid()
        Me.PickRow()

        LockPreview(_FilterRule)

    End Sub

    ''' <summary>
    ''' Only when the caller supplied no field name does this select and focus the first row; a
    ''' preset name is kept and no row is chosen to match it.
    ''' </summary>
    Private Sub PickRow()
        If _FilterName = "" Then
            With iGrid
                .PerformAction(TenTec.Windows.iGridLib.iGActions.GoFirstRow)
                .Focus()
            End With
        End If
    End Sub

    Private Sub PrepareGrid()
        iGrid.SuspendLayout()
        With iGrid
            .Cols.AddRange(3)
            .Rows.AddRange(3)
            ' The default row height is measured while the temporary rows and columns exist, and
            ' then they are cleared so that only the real columns below remain.
            .DefaultRow.Height = .GetPreferredRowHeight(True, True)

            .Rows.Clear()
            .Cols.Clear()
        End With
        ' This hidden column keeps the internal field key, such as tag_Title, while the visible
        ' column shows the friendly name.
        With iGrid.Cols.Add
            .Key = "FilterCol"
            .Text = ""
            .Visible = False
        End With
        With iGrid.Cols.Add
            .Key = "FilterName"
            .Text = "FilterName"
        End With

        ' Row mode with read-only cells makes a click select the whole row, which is what
        ' CurRowChanged reads.
        iGrid.ReadOnly = True
        iGrid.RowMode = True
        iGrid.AutoResizeCols = True
        iGrid.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Every row pairs an internal key with a display name; for example, the Collection row stores
    ''' catalog as its key.
    ''' </summary>
    Private Sub PopulateGrid()
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "tag_Title" : .Cells("FilterName").Value = "Title"
        End With
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "tag_Artist" : .Cells("FilterName").Value = "Artist"
        End With
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "tag_Album" : .Cells("FilterName").Value = "Album"
        End With
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "tag_Year" : .Cells("FilterName").Value = "Year"
        End With
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "tag_Genre" : .Cells("FilterName").Value = "Genre"
        End With
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "tag_Comment" : .Cells("FilterName").Value = "Comment"
        End With
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "tag_Encoder" : .Cells("FilterName").Value = "Encoder"
        End With
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "catalog" : .Cells("FilterName").Value = "Collection"
        End With
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "filepath" : .Cells("FilterName").Value = "FilePath"
        End With
        With iGrid.Rows.Add
            .Cells("FilterCol").Value = "filename" : .Cells("FilterName").Value = "FileName"
        End With

    End Sub

    ''' <summary>
    ''' Stores the index as the current rule, then places the single value box at the chosen radio
    ''' button's height, less one pixel. Blank and Not Blank show fixed read-only text, while the
    ''' other rules show the saved value for editing. The samples link is shown only for the regular
    ''' expression rule. Indexes with no case, such as 4 or -1, leave the box as it was and the link
    ''' hidden.
    ''' </summary>
    Private Sub LockPreview(ByVal index As Integer)
        lblRegExSamples.Visible = False
        _FilterRule = index
        Select Case index
            Case 0 ' Regular Expression
                txtValue.Text = _FilterValue
                txtValue.Top = rbRegEx.Top - 1
                txtValue.ReadOnly = False
                lblRegExSamples.Visible = True
            Case 1 ' Is Blank
                txtValue.Text = "<Blank>"
                txtValue.Top = rbBlank.Top - 1
                txtValue.ReadOnly = True
            Case 2 ' Is Not Blank
                txtValue.Text = "<Not Blank>"
                txtValue.Top = rbNotBlank.Top - 1
                txtValue.ReadOnly = True
            Case 3 ' Contains
                txtValue.Text = _FilterValue
                txtValue.Top = rbContains.Top - 1
                txtValue.ReadOnly = False
            Case 5 ' Is
                txtValue.Text = _FilterValue
                txtValue.Top = rbEquals.Top - 1
                txtValue.ReadOnly = False
            Case 9 ' Is Less Than
                txtValue.Text = _FilterValue
                txtValue.Top = rbLess.Top - 1
                txtValue.ReadOnly = False
            Case 8 ' Is Greater Than
                txtValue.Text = _FilterValue
                txtValue.Top = rbGreater.Top - 1
                txtValue.ReadOnly = False
            Case 6 ' Is Equal To
                txtValue.Text = _FilterValue
                txtValue.Top = rbEqual.Top - 1
                txtValue.ReadOnly = False
            Case 7 ' Is Not Equal To
                txtValue.Text = _FilterValue
                txtValue.Top = rbNotEqual.Top - 1
                txtValue.ReadOnly = False
            ' Index 10 clears the value and puts an editable box on the regular expression row
            ' without showing the samples link.
            Case 10
                txtValue.Text = ""
                txtValue.Top = rbRegEx.Top - 1
                txtValue.ReadOnly = False
        End Select
    End Sub

    ''' <summary>
    ''' Copies both the display name and the hidden key of the newly current row into the public
    ''' fields.
    ''' </summary>
    Private Sub iGrid_CurRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles iGrid.CurRowChanged
        _FilterName = iGrid.CurRow.Cells("FilterName").Text
        _FilterCol = iGrid.CurRow.Cells("FilterCol").Text
    End Sub

    Private Sub rbBlank_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBlank.Click
        LockPreview(1)
    End Sub

    Private Sub rbContains_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbContains.Click
        LockPreview(3)
        txtValue.Focus()
    End Sub

    Private Sub rbEquals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEquals.Click
        LockPreview(5)
        txtValue.Focus()
    End Sub

    Private Sub rbLess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbLess.Click
        LockPreview(9)
        txtValue.Focus()
    End Sub

    Private Sub rbGreater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGreater.Click
        LockPreview(8)
        txtValue.Focus()
    End Sub

    Private Sub rbRegEx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRegEx.Click
        LockPreview(0)
        txtValue.Focus()
    End Sub

    ''' <summary>
    ''' Validated is raised only when Validating was not cancelled, so an invalid pattern never
    ''' reaches _FilterValue.
    ''' </summary>
    Private Sub txtValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.Validated
        _FilterValue = txtValue.Text
    End Sub

    Private Sub txtValue_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtValue.Validating
        ' For the regular expression rule, a pattern that fails to compile cancels validation, and
        ' focus stays in the box.
        If rbRegEx.Checked Then e.Cancel = TestRegEx(txtValue.Text)
    End Sub

    ''' <summary>
    ''' Returns True when the pattern is invalid, so the result can go straight into e.Cancel; a
    ''' failure also shows the parser's message.
    ''' </summary>
    Private Function TestRegEx(ByVal sTemp As Object) As Boolean
        Dim result As Boolean = True

        Try
            oRegEx = New Regex(CStr(sTemp), RegexOptions.IgnoreCase)
            result = True
        Catch ex As Exception
            result = False
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error:Regular Expression Invalid!")
        End Try

        Return Not result
    End Function

    Private Sub rbNotBlank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNotBlank.Click
        LockPreview(2)
    End Sub

    Private Sub rbEqual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbEqual.Click
        LockPreview(6)
        txtValue.Focus()
    End Sub

    Private Sub rbNotEqual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNotEqual.Click
        LockPreview(7)
        txtValue.Focus()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    End Sub

    ''' <summary>
    ''' When the samples dialog closes with OK, its chosen expression goes into both the box and
    ''' _FilterValue, and the dialog is disposed either way.
    ''' </summary>
    Private Sub lblRegExSamples_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblRegExSamples.LinkClicked
        Dim frm As New frmRegExSamples
        frm.ShowDialog()
        If frm.DialogResult = System.Windows.Forms.DialogResult.OK Then
            txtValue.Text = frm.strExpression
            _FilterValue = txtValue.Text
        End If
        frm.Dispose()
    End Sub
End Class
