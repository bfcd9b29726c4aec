Imports TenTec.Windows.iGridLib

''' <summary>
''' Lists the library grid's columns (all but the ID and Valid keys) with a tick for each visible
''' one. OK shows the ticked columns and hides the others; Cancel changes nothing.
''' </summary>
Public Class frmColumns

    Private myCols As New List(Of iGCol)

    Private Sub frmColumns_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        For Each col As iGCol In frmMain.iGridLibrary.Cols
            If col.Key <> "ID" AndAlso col.Key <> "Valid" Then
                myCols.Add(col)
                clbColumns.Items.Add(col.Text, col.Visible)
            End If
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        For i As Integer = 0 To myCols.Count - 1
            myCols(i).Visible = clbColumns.GetItemChecked(i)
        Next
    End Sub
End Class
