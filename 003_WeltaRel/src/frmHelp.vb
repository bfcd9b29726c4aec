' Shows a help window that loads an RTF file from the application folder into the rich text box,
' and offers a checkbox only while the bShowHelp setting is on. Closing the form clears bHelpBusy
' and then disposes the form.
Imports System.IO
Imports WeltaRel.modCommon


Public Class frmHelp

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
    Private Sub frmHelp_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed runs after FormClosing, so the form is disposed only once bHelpBusy has
        ' already been reset.
        Me.Dispose()
    End Sub
    Private Sub frmHelp_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every way of closing the form passes through here, including the close button, so the
        ' flag is always cleared.
        bHelpBusy = False
    End Sub

    Private Sub frmHelp_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim sfile As String
        sfile = IO.Path.Combine(My.Application.Info.DirectoryPath, "weltarel_help.rtf")
        ' If the file is missing, the box keeps its designer content and no message is shown.
        If File.Exists(sfile) Then
            Try
                rText.LoadFile(sfile)
            Catch ex As Exception
                rText.Text = "Error loading help file"
            End Try
        End If
        'show message settings
        If My.Settings.bShowHelp Then
            Me.chkShow.Visible = True
            Me.chkShow.Checked = True
        Else
            ' Once the user has turned help off, the checkbox stays hidden, so this form cannot
            ' turn it back on.
            Me.chkShow.Visible = False
        End If
    End Sub
    Private Sub chkShow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkShow.CheckedChanged

    End Sub
    ''' <summary>
    ''' Click fires only on user action, so setting Checked in Load never writes the setting. Only
    ''' unchecking or checking again writes the setting.
    ''' </summary>
    Private Sub chkShow_Click(sender As Object, e As System.EventArgs) Handles chkShow.Click
        My.Settings.bShowHelp = Me.chkShow.Checked
    End Sub


End Class
