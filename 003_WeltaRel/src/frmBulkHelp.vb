''' <summary>
''' Help for Tools > Bulk. Closing it lets it open again; a tick in chkHide stops it opening before
''' the bulk dialog.
''' </summary>
Public Class frmBulkHelp

    Private Sub frmBulkHelp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        bBulkHelpBusy = False
        If chkHide.Checked Then My.Settings.bHideBulkHelp = True
    End Sub
End Class
