' Confirms the bulk action before returning a result through DialogResult. Cancel returns Cancel.
' OK returns OK directly unless rbMove is checked; in that case a Yes/No/Cancel prompt maps Yes to
' OK, Cancel to Cancel, and No (or any other answer) to No, so callers can tell declining apart
' from cancelling.
Partial Public Class frmBulk2

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

   Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
      Me.DialogResult = Windows.Forms.DialogResult.Cancel

   End Sub

   Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
      If Me.rbMove.Checked = True Then
         Select Case MsgBox("Do you want to continue?", MsgBoxStyle.YesNoCancel, "You are about to MOVE tracks.")
            Case MsgBoxResult.Yes
               Me.DialogResult = Windows.Forms.DialogResult.OK
            Case MsgBoxResult.Cancel
               Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Case Else
               Me.DialogResult = Windows.Forms.DialogResult.No
         End Select
      Else
         Me.DialogResult = Windows.Forms.DialogResult.OK
      End If


   End Sub
End Class
