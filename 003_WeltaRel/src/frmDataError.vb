''' <summary>
''' Collects errors and lets the user step through them one at a time. ShowError appends each new
''' error to ErrorList, raises iErrorCount, makes that error current and shows the form. DoShow
''' takes a one-based position and reads list entry position minus one. The Last and Next buttons
''' move iErrorCurrent but keep it between 1 and iErrorCount, so with three errors Next stays on 3
''' and Last from 1 stays on 1. A user close only hides the form, so the list survives for later
''' errors.
''' </summary>
Public Class frmDataError
    Private ErrorList As New List(Of ErrorData)
    Private iErrorCount As Integer = 0
    Private iErrorCurrent As Integer = 0

    Private Sub frmDataError_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub frmDataError_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub DoShow(ByVal i As Integer)
        lblStatus.Text = "Error " & i & " of " & iErrorCount & "."
        lblErrorTitle.Text = ErrorList(i - 1).Title
        txtMessage.Text = ErrorList(i - 1).Message
        txtInfo.Text = ErrorList(i - 1).Info
    End Sub

    Public Sub ShowError(ByVal sTitle As String, ByVal sError As String, ByVal sInfo As String)
        Dim data As New ErrorData

        data.Title = sTitle
        data.Message = sError
        data.Info = sInfo

        ErrorList.Add(data)

        iErrorCount += 1
        iErrorCurrent = iErrorCount

        DoShow(iErrorCount)

        Me.Show()
    End Sub

    Private Sub btLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLast.Click
        If iErrorCurrent > 1 Then iErrorCurrent -= 1
        DoShow(iErrorCurrent)
    End Sub

    Private Sub btNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNext.Click
        If iErrorCurrent < iErrorCount Then iErrorCurrent += 1
        DoShow(iErrorCurrent)
    End Sub
End Class
