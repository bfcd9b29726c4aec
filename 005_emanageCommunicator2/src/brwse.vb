''' <summary>
''' Shows a browser window built around a WebBrowser control, opened either on a single link or to
''' step through the links held in a DotNetBar list view. The constructor picks the mode. In list
''' mode the progress bar is the cursor: its Value is the one-based position of the current item,
''' and ButtonX1 and ButtonX2, also reachable through the Right and Left keys, move that position
''' and navigate to the item. Every finished navigation refreshes the address box, the back and
''' forward buttons and the caption, and clears Num1. When a list was passed in, closing the form
''' re-enables two buttons on the owning IPTools form.
''' </summary>
Public Class brwse
    Dim IntialAddress As String
    Dim PassList As DevComponents.DotNetBar.Controls.ListViewEx

    Public Sub New(ByVal CallType As Int16, ByVal hLink As String, ByVal PList As DevComponents.DotNetBar.Controls.ListViewEx)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Select Case CallType
            ' In single-link mode the list controls are disabled and PassList stays Nothing, so
            ' closing the form leaves the owner's buttons alone.
            Case 0
                ButtonX1.Enabled = False
                ButtonX2.Enabled = False
                ProgressBarX1.Enabled = False
                Me.WebBrowser1.Navigate(hLink)
            ' List mode acts only when the list has items; an empty list leaves the browser blank
            ' and PassList Nothing. CallType values other than 0 and 1 do nothing.
            Case 1
                If PList.Items.Count > 0 Then
                    ButtonX1.Enabled = True
                    ButtonX2.Visible = True
                    ProgressBarX1.Enabled = True
                    ' Maximum equals the item count, so Value runs from 1 to Count; with 3 items
                    ' the form starts at "1 of 3" showing item index 0.
                    ProgressBarX1.Maximum = PList.Items.Count
                    ProgressBarX1.Text = "1 of " & PList.Items.Count
                    ProgressBarX1.Value = 1
                    ' Keeping the list lets the step buttons read items later, and it marks list
                    ' mode for FormClosed.
                    PassList = PList

                    Me.WebBrowser1.Navigate(PassList.Items(ProgressBarX1.Value - 1).Text)

                End If
        End Select


    End Sub

    Public Sub NavForIPTools()
        Try

        Catch
        End Try
    End Sub

    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        ' Navigated fires after each load, including back, forward and links clicked inside the
        ' page, so the address box follows the page actually shown.
        txtAddress.Text = e.Url.ToString

        Me.btnBack.Enabled = Me.WebBrowser1.CanGoBack

        Me.btnForward.Enabled = Me.WebBrowser1.CanGoForward
        Me.Text = "e-manage Browser - " & e.Url.ToString
        ' Clearing Num1 raises its TextChanged handler, which disables ButtonX6.
        Num1.Text = ""
    End Sub

    Private Sub btnHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHome.Click
        WebBrowser1.GoHome()
    End Sub

    Private Sub btnForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForward.Click
        WebBrowser1.GoForward()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        WebBrowser1.GoBack()
    End Sub

    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        ' A blank address is ignored instead of navigated.
        If txtAddress.Text = "" Then Exit Sub
        Me.WebBrowser1.Navigate(txtAddress.Text)
    End Sub
    Public Sub IENav(ByVal url As String)
        If url = "" Then Exit Sub
        Me.WebBrowser1.Navigate(url)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        WebBrowser1.ShowPrintDialog()
    End Sub

    Private Sub txtAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyDown

        If e.KeyCode = Keys.Return Then ' Enter key is down 

            If txtAddress.Text = "" Then Exit Sub
            Me.WebBrowser1.Navigate(txtAddress.Text)
        End If
    End Sub

    Private Sub brwse_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' PassList is set only in list mode; the casts assume the owner is an IPTools form.
        If Not (PassList Is Nothing = True) Then
            CType(Me.Owner, IPTools).ButtonX3.Enabled = True
            CType(Me.Owner, IPTools).ButtonX4.Enabled = True
        End If
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        ' With 3 items at Value 3, 4 > 3, so this click only disables ButtonX1; the button turns
        ' off on the click past the end, not on reaching it.
        If ProgressBarX1.Value + 1 <= ProgressBarX1.Maximum Then
            ProgressBarX1.Value += 1
            ProgressBarX1.Text = ProgressBarX1.Value & " of " & ProgressBarX1.Maximum
            ' Value is one-based and the items are zero-based, hence the minus one.
            Me.WebBrowser1.Navigate(PassList.Items(ProgressBarX1.Value - 1).Text)
            ButtonX2.Enabled = True

        Else
            Me.ButtonX1.Enabled = False
        End If
    End Sub

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        ' Mirror of ButtonX1: at Value 1 the click disables ButtonX2 instead of moving back.
        If ProgressBarX1.Value - 1 >= 1 Then
            ProgressBarX1.Value = ProgressBarX1.Value - 1
            ProgressBarX1.Text = ProgressBarX1.Value & " of " & ProgressBarX1.Maximum
            Me.WebBrowser1.Navigate(PassList.Items(ProgressBarX1.Value - 1).Text)
            ButtonX1.Enabled = True

        Else
            Me.ButtonX2.Enabled = False
        End If
    End Sub

    Private Sub brwse_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Left And ButtonX2.Enabled = True Then
            ButtonX2.PerformClick()
        End If
        If e.KeyCode = Keys.Right And ButtonX1.Enabled = True Then
            ButtonX1.PerformClick()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        WebBrowser1.Navigate("http://www.vendor-site.example/index-1.html")
    End Sub

    Private Sub ButtonX3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX3.Click
        WebBrowser1.Navigate("http://www.google.com")
    End Sub

    Private Sub Num1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Num1.TextChanged
        ' RTrim drops trailing spaces only, so text with leading spaces still enables the lookup.
        If RTrim(Num1.Text) <> "" Then
            ButtonX6.Enabled = True
        Else
            ButtonX6.Enabled = False
        End If
    End Sub

    Private Sub ButtonX6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX6.Click
        ' The trimmed Num1 text is appended to the query string as typed, without encoding.
        WebBrowser1.Navigate("http://www.dnsstuff.com/tools/whois.ch?ip=" & RTrim(Num1.Text))
    End Sub

    Private Sub ButtonX4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX4.Click
        WebBrowser1.Navigate("http://www.yahoo.com")
    End Sub

    Private Sub ButtonX5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX5.Click
        WebBrowser1.Navigate("http://www.msn.com")
    End Sub
End Class
