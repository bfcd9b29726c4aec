' Handles the preference form's audio-player, grid-colour, audio-device and auto-complete
' controls. The player buttons fill the path and parameter boxes from a guessed Program Files
' location and then call GenerateTargetAudioPlayer, which editing those boxes also triggers. The
' colour radio buttons and pickers redraw a sample grid. The audio button opens a modal dialog and
' saves its device and mode to the registry.
Partial Public Class frmPreferences
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values run 0 to 3, and the handler below assigns modCommon.AudioMode members rather than
    ''' these.
    ''' </summary>
    Public Enum AudioMode As Short
        Mono = 0
        Stereo = 1
        MonoSplitLeft = 2
        MonoSplitRight = 3
    End Enum

    ''' <summary>
    ''' Only builds the expected path, with no check that the file exists; for example "C:\Program
    ''' Files" gives "C:\Program Files\Windows Media Player\wmplayer.exe".
    ''' </summary>
    Private Function GoFindWindowsMediaPath() As String
        Dim sLoc As String
        sLoc = ""
        sLoc = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        ' Adds a separator only when the folder path lacks one, so a root such as "D:\" does not
        ' end up with a doubled backslash.
        If Not sLoc.EndsWith("\") Then sLoc = sLoc & "\"
        sLoc = sLoc & "Windows Media Player\wmplayer.exe"
        Return sLoc
    End Function

    Private Sub cmdSetWinAmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetWinAmp.Click
        rbExternalPlayer.Checked = True
        txtPlayerPath.Text = GoFindWinAmpPath()
        ' Sets the parameters to the literal %file% inside double quotes, so a path containing
        ' spaces reaches the player as one argument.
        txtPlayParams.Text = """%file%"""
        ' Runs after both boxes are filled so the rebuild sees the new values.
        Call GenerateTargetAudioPlayer()
    End Sub

    Private Function GoFindWinAmpPath() As String
        Dim sLoc As String
        sLoc = ""
        sLoc = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        If Not sLoc.EndsWith("\") Then sLoc = sLoc & "\"
        sLoc = sLoc & "Winamp\winamp.exe"
        Return sLoc
    End Function

    ''' <summary>
    ''' Validated fires only after focus leaves and validation succeeds, so typing alone does not
    ''' rebuild.
    ''' </summary>
    Private Sub txtPlayParams_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlayParams.Validated
        Call GenerateTargetAudioPlayer()
    End Sub

    Private Sub txtPlaylistParams_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Call GenerateTargetAudioPlayer()
    End Sub

    Private Sub txtPlayerPath_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlayerPath.Validated
        Call GenerateTargetAudioPlayer()
    End Sub

    Private Sub rbNormal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNormal.CheckedChanged
        Call DoShowGridColors()
    End Sub

    Private Sub rbCustomColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCustomColor.CheckedChanged
        Call DoShowGridColors()
    End Sub

    Private Sub UltraColorPicker1_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraColorPicker1.ColorChanged
        ' Forcing custom mode means picking a colour always shows it, and the explicit call below
        ' still refreshes when the radio was already checked and raises no CheckedChanged.
        rbCustomColor.Checked = True
        Call DoShowGridColors()
    End Sub

    Private Sub UltraColorPicker2_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraColorPicker2.ColorChanged
        rbCustomColor.Checked = True
        Call DoShowGridColors()
    End Sub

    ''' <summary>
    ''' Both branches copy the main library grid's back colour, and normal mode clears the
    ''' alternating row colours by setting them to Nothing.
    ''' </summary>
    Private Sub DoShowGridColors()
        If rbNormal.Checked = True Then
            With iGridSample
                .BackColor = frmMain.iGridLibrary.BackColor
                .BackColorEvenRows = Nothing
                .BackColorOddRows = Nothing
            End With
        Else
            With iGridSample
                .BackColor = frmMain.iGridLibrary.BackColor
                .BackColorOddRows = UltraColorPicker1.Color
                .BackColorEvenRows = UltraColorPicker2.Color
            End With
        End If
    End Sub

    ''' <summary>
    ''' Wired to cmdSetZinf and fills the zinf path, whatever the handler's name says.
    ''' </summary>
    Private Sub cmdSetFooBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetZinf.Click
        rbExternalPlayer.Checked = True
        txtPlayerPath.Text = GoFindZinfPath()
        txtPlayParams.Text = """%file%"""
        Call GenerateTargetAudioPlayer()
    End Sub

    Private Function GoFindZinfPath() As String
        Dim sLoc As String
        sLoc = ""
        sLoc = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        If Not sLoc.EndsWith("\") Then sLoc = sLoc & "\"
        sLoc = sLoc & "zinf\zinf.exe"
        Return sLoc
    End Function

    Private Sub cmdAmpsAudio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAmpsAudio.Click

        Dim frmMyCustAudio As New frmCustAudio
        Dim sTemp As String
        ' Reads the stored device index with a default of "0", and CInt throws if the stored text
        ' is not numeric.
        Dim iTempAudioDevice As Integer = CInt(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AudioDevice", "0"))
        frmMyCustAudio.myDevice = iTempAudioDevice
        frmMyCustAudio.TopMost = True
        frmMyCustAudio.ShowDialog()

        If frmMyCustAudio.DialogResult = Windows.Forms.DialogResult.OK Then
            ' Stores the combo's selected index, which is -1 when nothing is selected.
            iTempAudioDevice = frmMyCustAudio.cmbAudioDevice.SelectedIndex
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AudioDevice", CStr(iTempAudioDevice))
            ' If no option is checked, an empty mode string is saved and myAudioMode keeps its old
            ' value; otherwise the last checked test wins.
            sTemp = ""
            If frmMyCustAudio.rbMono.Checked = True Then
                myAudioMode = modCommon.AudioMode.Mono
                sTemp = "Mono"
            End If
            If frmMyCustAudio.rbStereo.Checked = True Then
                myAudioMode = modCommon.AudioMode.Stereo
                sTemp = "Stereo"
            End If
            If frmMyCustAudio.rbMonoL.Checked = True Then
                myAudioMode = modCommon.AudioMode.MonoSplitLeft
                sTemp = "MonoL"
            End If
            If frmMyCustAudio.rbMonoR.Checked = True Then
                myAudioMode = modCommon.AudioMode.MonoSplitRight
                sTemp = "MonoR"
            End If
            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AudioMode", sTemp)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here on
        ' both outcomes.
        frmMyCustAudio.Dispose()
    End Sub


    Private Sub chkAutoArtist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoArtist.CheckedChanged
        ' Any toggle, including a toggle back to the original state, marks the auto-complete
        ' settings as changed.
        bDirtyAutoComplete = True
    End Sub

    Private Sub chkAutoAlbum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoAlbum.CheckedChanged
        bDirtyAutoComplete = True
    End Sub

    Private Sub chkAutoYear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoYear.CheckedChanged
        bDirtyAutoComplete = True
    End Sub

End Class
