''' <summary>
''' Shows the program's about dialog. On load it sets a title label and a shortened version label,
''' then clears the rich text box before DoShowText appends the credits to it. Because DoShowText
''' only appends, it must run after that clear. Links that the box detects in the credits are handed
''' to MediaPlay when clicked.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblName.Text = My.Application.Info.Title
        Dim productVersion As String = System.Windows.Forms.Application.ProductVersion.ToString
        productVersion = productVersion.Remove(productVersion.Length - 2)
        lblVersion.Text = "Version " & productVersion

        ' Cleared before filling so the text appears only once.
        txtAbout.Clear()
        DoShowText()
    End Sub

    ''' <summary>
    ''' The dialog closes through the DialogResult OK set on btnOK, so this handler has nothing to
    ''' do.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    End Sub

    ''' <summary>
    ''' Appends the credits one line at a time, each ending in vbCrLf so every entry sits on its own
    ''' line. A bare vbCrLf leaves a blank line between the blocks.
    ''' </summary>
    Private Sub DoShowText()
        Dim sText As String

        sText = My.Application.Info.ProductName & vbCrLf
        txtAbout.AppendText(sText)

        sText = "AlteNor Media Player System" & vbCrLf
        txtAbout.AppendText(sText)

        sText = My.Application.Info.Copyright & vbCrLf
        txtAbout.AppendText(sText)

        sText = "http://www.vendor.example" & vbCrLf
        txtAbout.AppendText(sText)

        sText = vbCrLf
        txtAbout.AppendText(sText)

        sText = "Includes AudioGenie, an audio file information reader" & vbCrLf
        txtAbout.AppendText(sText)

        sText = "Copyright © 2007,2008 by Alex Example" & vbCrLf
        txtAbout.AppendText(sText)

        sText = "http://www.audiogenie.net" & vbCrLf
        txtAbout.AppendText(sText)

        sText = vbCrLf
        txtAbout.AppendText(sText)

        sText = "libmpg123: MPEG Audio Decoder library" & vbCrLf
        txtAbout.AppendText(sText)

        sText = "Copyright © 1995-2009 by the mpeg proejct http://www.mpg123.de" & vbCrLf
        txtAbout.AppendText(sText)

        sText = vbCrLf
        txtAbout.AppendText(sText)
    End Sub

    ''' <summary>
    ''' Links that the RichTextBox detects are passed to MediaPlay exactly as shown.
    ''' </summary>
    Private Sub txtAbout_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtAbout.LinkClicked
        MediaPlay(e.LinkText)
    End Sub

    ''' <summary>
    ''' Each Clear and AppendText during load raises this event, and the handler does nothing with
    ''' it.
    ''' </summary>
    Private Sub txtAbout_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAbout.TextChanged

    End Sub
End Class
