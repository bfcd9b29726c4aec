''' <summary>
''' A form that builds a list of text entries: checkboxes pick a prefix from their Tag, and the add
''' button joins that prefix to the typed text. The current prefix lives in CurrentChoice, which is
''' set on load from CheckBoxX1's Tag. The list can be cleared, have its selected rows removed, or
''' be passed to a brwse window. ExcelImporter is opened with the current prefix. Opening brwse
''' disables the clear and import buttons, and no code in this class turns them back on.
''' </summary>
Public Class IPTools

    ''' <summary>
    ''' Holds the prefix for new entries. It changes only when a checkbox becomes checked, so
    ''' unchecking one keeps the last prefix.
    ''' </summary>
    Private CurrentChoice As String

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        ' Nothing is added if the prefix is empty or the text is blank after trimming trailing
        ' spaces. For example, prefix "A" and text "12" give the item "A12".
        If CurrentChoice <> "" Then
            ' RTrim is used only for this test, so the text is stored untrimmed.
            If RTrim(Num1.Text) <> "" Then
                Dim s As New ListViewItem
                s.Text = CurrentChoice & Num1.Text
                ListViewEx1.Items.Add(s)
                Num1.Text = ""
                Num1.Focus()
            End If
        End If
    End Sub

    Private Sub CheckBoxX1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX1.CheckedChanged
        ' Unchecking fires this event too, but it leaves the prefix unchanged.
        If CheckBoxX1.Checked = True Then
            CurrentChoice = CStr(CheckBoxX1.Tag)
        End If
    End Sub

    Private Sub IPTools_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This takes CheckBoxX1's prefix whether or not that box starts checked.
        CurrentChoice = CStr(CheckBoxX1.Tag)
    End Sub

    Private Sub ButtonX4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX4.Click
        Dim excel As New ExcelImporter(CurrentChoice)
        excel.Owner = Me
        excel.Show()
    End Sub
    Private Sub ButtonX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX3.Click
        ListViewEx1.Items.Clear()
    End Sub
    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        ' If the list is empty, no window opens and no buttons are disabled.
        If ListViewEx1.Items.Count > 0 Then

            ButtonX3.Enabled = False
            ButtonX4.Enabled = False

            Dim test As New brwse(1, "", ListViewEx1)
            test.Owner = Me
            test.Show()
        End If
    End Sub

    Private Sub CheckBoxX2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX2.CheckedChanged
        If CheckBoxX2.Checked = True Then
            CurrentChoice = CStr(CheckBoxX2.Tag)
        End If
    End Sub


    Private Sub CheckBoxX3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX3.CheckedChanged
        If CheckBoxX3.Checked = True Then
            CurrentChoice = CStr(CheckBoxX3.Tag)
        End If
    End Sub


    Private Sub CheckBoxX6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX6.CheckedChanged
        If CheckBoxX6.Checked = True Then
            CurrentChoice = CStr(CheckBoxX6.Tag)
        End If
    End Sub

    Private Sub CheckBoxX5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxX5.CheckedChanged
        If CheckBoxX5.Checked = True Then
            CurrentChoice = CStr(CheckBoxX5.Tag)
        End If
    End Sub

    Private Sub ButtonX5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX5.Click
        For Each session As ListViewItem In ListViewEx1.SelectedItems
            session.Remove()
        Next
    End Sub
End Class
