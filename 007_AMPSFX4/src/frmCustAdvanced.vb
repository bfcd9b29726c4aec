''' <summary>
''' Edits two options kept through iniAmpsFx: whether to prompt on exit, and a library file path.
''' Load fills the checkbox and text box from stored settings. Only OK writes them back, so Cancel
''' discards edits. Browse and Clear change only the text box.
''' </summary>
Public Class frmCustAdvanced

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        SaveValues()
        Me.Close()
    End Sub

    Private Sub frmCustAdvanced_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadValues()
    End Sub

    Private Sub LoadValues()

        Dim bPromptExit As Boolean
        Dim sLibrary As String

        ' A missing setting defaults to "1", so prompting starts on; CBool throws if the stored
        ' text is neither numeric nor a Boolean word.
        bPromptExit = CBool(iniAmpsFx.GetSetting("Options/ExitPrompt", "1"))
        chkPromptExit.Checked = bPromptExit

        sLibrary = iniAmpsFx.GetSetting("Options/Library", "")
        txtLoadLibrary.Text = sLibrary

    End Sub

    Private Sub SaveValues()

        Dim bPromptExit As Boolean
        Dim sLibrary As String

        bPromptExit = chkPromptExit.Checked

        ' Written as "1" or "0" so LoadValues can read it back through CBool.
        If bPromptExit = True Then
            iniAmpsFx.SaveSetting("Options", "ExitPrompt", "1")
        Else
            iniAmpsFx.SaveSetting("Options", "ExitPrompt", "0")
        End If

        sLibrary = txtLoadLibrary.Text
        ' Text cleared by cmdClear is saved as an empty path.
        iniAmpsFx.SaveSetting("Options", "Library", sLibrary)

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        DoPickLibrary()
    End Sub

    Private Sub DoPickLibrary()

        Dim openFileDialog999 As New OpenFileDialog

        openFileDialog999.Title = "Open logo file"
        openFileDialog999.InitialDirectory = MapPath(sBasePath & "xml\")
        openFileDialog999.Filter = "All files (*.*)|*.*|All files (*.*)|*.*"
        openFileDialog999.FilterIndex = 2
        openFileDialog999.RestoreDirectory = True


        ' Cancelling the dialog leaves the current path unchanged.
        If openFileDialog999.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtLoadLibrary.Text = openFileDialog999.FileName
        End If

    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        txtLoadLibrary.Text = ""
    End Sub

End Class
