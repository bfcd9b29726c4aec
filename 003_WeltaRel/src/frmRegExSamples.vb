''' <summary>
''' Sample regular expressions for a filter rule. OK (or a double-click) returns the picked one in
''' strExpression; the filter rule matches it case-insensitively anywhere in the value.
''' </summary>
Public Class frmRegExSamples

    Public strExpression As String = ""

    Private Sub frmRegExSamples_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        For Each sample As String() In New String()() { _
            New String() {"^The ", "Starts with ""The """}, _
            New String() {"live$", "Ends with ""live"""}, _
            New String() {"^[0-9]", "Starts with a digit"}, _
            New String() {"^(19|20)[0-9]{2}$", "A four-digit year such as 1999 or 2010"}, _
            New String() {"remix|edit|mix", "Contains ""remix"", ""edit"" or ""mix"""}, _
            New String() {"\(.*\)", "Holds text in round brackets"}, _
            New String() {"^[^a-z]*$", "Has no letters"}, _
            New String() {"\.(wav|flac)$", "A .wav or .flac file name"}}
            lvSamples.Items.Add(New ListViewItem(sample))
        Next
        lvSamples.Items(0).Selected = True
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If lvSamples.SelectedItems.Count > 0 Then strExpression = lvSamples.SelectedItems(0).Text
    End Sub

    Private Sub lvSamples_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSamples.DoubleClick
        cmdOK.PerformClick()
    End Sub
End Class
