''' <summary>
''' Previews one audio file through the AxABAX1 player control, with sliders for volume, speed and
''' pitch and a clickable progress bar. PlayPreview starts playback and stores the handle returned
''' by Play in mySoundNumber, and every other control acts on that handle, with 0 meaning nothing is
''' playing. A slider change goes to a Delta method, which converts the slider position into
''' iVolume, iSpeed or iPitch, and then to an Update method, which refreshes the status label and
''' sends the value to a live sound. The PlayDone and PlayTimeRemaining events from the control
''' reset or drive the progress bar, but only when they carry the current handle. When the user
''' closes the form it is hidden instead of disposed.
''' </summary>
Public Class frmAudio

#Region " Private Variables "

    Private bLargeFonts As Boolean = False
    ''' <summary>
    ''' Handle returned by AxABAX1.Play for the current sound; 0 means none. Stop and pause treat
    ''' only 10 or above as live, while the Update methods act on anything above 0.
    ''' </summary>
    Private mySoundNumber As Integer = 0
    Private bPaused As Boolean = False
    Private iVolume As Integer = 100
    Private iSpeed As Integer = 100
    ''' <summary>
    ''' Pitch as sent to Play and SetPitch, with 1000 as the default; DeltaPitch keeps it at 850
    ''' plus twice the slider value.
    ''' </summary>
    Private iPitch As Short = 1000
    ''' <summary>
    ''' Length from GetFileLength scaled by 1000; the progress code divides it back by 1000 to
    ''' compare it with remaining time in seconds.
    ''' </summary>
    Private iTrackLength As Integer = 0
    Public sMyPath As String

#End Region

#Region " Sound "

    ''' <summary>
    ''' Handles below 10, including 0, are never sent to Discard, but the pause flag is cleared
    ''' either way.
    ''' </summary>
    Private Sub KillSound(ByVal sound As Integer)
        bPaused = False ' eliminates a glitch between odd and even pause/stops
        If sound >= 10 Then 'sound is valid if sent 10 or above
            AxABAX1.Discard(sound)
        End If
    End Sub

    Private Sub ShowSpeed()
        If iSpeed > 100 Then
            lblSpeedStatus.Text = "+" & iSpeed - 100
        Else
            lblSpeedStatus.Text = iSpeed - 100
        End If
    End Sub

    ''' <summary>
    ''' Shows the offset from centre position 75, one unit per five slider steps: slider 77 gives 2
    ''' / 5 = "+0.4", slider 80 gives "+1" plus ".0" = "+1.0", slider 70 gives "-1.0", and 75 shows
    ''' "+0.0".
    ''' </summary>
    Private Sub ShowPitch()
        Dim myPitch As Integer
        myPitch = slPitchSlider.Value
        myPitch = myPitch - 75
        If myPitch > -0.1 Then
            lblPitchStatus.Text = "+" & myPitch / 5
        Else
            lblPitchStatus.Text = myPitch / 5
        End If
        If (myPitch Mod 5) = 0 Then lblPitchStatus.Text = lblPitchStatus.Text + ".0"
    End Sub

    ''' <summary>
    ''' Stops any live sound, writes the stored volume, speed and pitch back onto the sliders, then
    ''' starts the file and returns True when Play gives a handle above 0. On failure sMyPath and
    ''' all labels are cleared, so the Play button has nothing to restart.
    ''' </summary>
    Public Function PlayPreview(ByVal sTrackFullPath As String) As Boolean
        If mySoundNumber > 9 Then PlayerStop()
        slVolSlider.Value = iVolume
        ' Offset of 90 puts the default speed 100 at position 10, the value lblSpeedZero restores.
        slSpeedSlider.Value = iSpeed - 90
        ' For 1000 this gives (0 + 150) / 10 * 5 = 75, the centre lblPitchZero restores;
        ' DeltaPitch reverses it as 850 + 75 / 5 * 10 = 1000.
        slPitchSlider.Value = ((iPitch - 1000) + 150) / 10 * 5 ' set up an exponent so each '5' on the slider = 5%
        iTrackLength = AxABAX1.GetFileLength(GetSafePath(sTrackFullPath)) * 1000
        mySoundNumber = PlayFile(GetSafePath(sTrackFullPath), iVolume, iPitch, iSpeed)
        bPaused = False
        If mySoundNumber > 0 Then
            Dim metaName As String = ""
            sMyPath = sTrackFullPath
            txtPath.Text = sMyPath
            metaName = My.Computer.FileSystem.GetFileInfo(sMyPath).Name
            Me.Text = metaName
            lblFileName.Text = metaName
            lblTrackTime.Text = AxABAX1.VisualTime(iTrackLength / 1000)
            Return True
        Else
            sMyPath = ""
            txtPath.Text = ""
            Me.Text = ""
            lblFileName.Text = ""
            lblTrackTime.Text = "0:00"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Stereo and Mono send the volume to both volume arguments, and each split mode sends it to
    ''' one and 0 to the other. If myAudioMode matches no case, myNumber stays 0 and PlayPreview
    ''' reports failure.
    ''' </summary>
    Private Function PlayFile(ByVal myPath As String, ByVal volume As Integer, ByVal pitch As Integer, ByVal speed As Integer) As Integer
        Dim myNumber As Integer
        Select Case myAudioMode
            Case AudioMode.Stereo
                myNumber = AxABAX1.Play(GetSafePath(myPath), CShort(volume), CShort(volume), CShort(pitch), CShort(speed), "")
            Case AudioMode.Mono
                myNumber = AxABAX1.Play(GetSafePath(myPath), CShort(volume), CShort(volume), CShort(pitch), CShort(speed), "")
            Case AudioMode.MonoSplitLeft
                myNumber = AxABAX1.Play(GetSafePath(myPath), CShort(volume), CShort(0), CShort(pitch), CShort(speed), "")
            Case AudioMode.MonoSplitRight
                myNumber = AxABAX1.Play(GetSafePath(myPath), CShort(0), CShort(volume), CShort(pitch), CShort(speed), "")
        End Select
        Return myNumber
    End Function

    Public Sub DoHidePreview()
        PlayerStop()
        Me.Hide()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DoHidePreview()
    End Sub

    ''' <summary>
    ''' Discards the sound and zeroes the progress bar but leaves mySoundNumber set; btnStop clears
    ''' it so the Play button can restart the file.
    ''' </summary>
    Private Sub PlayerStop()
        KillSound(mySoundNumber)
        With PlayProgressBar1
            .Val1 = 0
            .Val2 = 0
            .Value = 0
        End With
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        If mySoundNumber >= 10 Then
            PlayerStop()
            mySoundNumber = 0
        End If
    End Sub

    Private Sub PlayProgressBar1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PlayProgressBar1.MouseClick
        ' Scales the click into iTrackLength units: on a 200-pixel bar with a length of 200000, a
        ' click at x = 50 gives 0.25 * 200000 = 50000.
        Dim mPosition As Integer = CDec(e.X / PlayProgressBar1.Width) * iTrackLength
        If mySoundNumber >= 10 Then AxABAX1.SetPlayPosition(CShort(mySoundNumber), mPosition, 1)
    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        ' A paused sound resumes in place; otherwise a live handle means playback is running and
        ' nothing happens, and only with no handle is sMyPath started again.
        If bPaused = True Then
            AxABAX1.ResumeSound(CShort(mySoundNumber))
            bPaused = False
            Exit Sub
        End If
        If mySoundNumber > 0 Then
        Else
            PlayPreview(sMyPath)
        End If
    End Sub

#End Region

#Region " Fonts & Buttons "

    Private Sub frmAudio_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close is cancelled and turned into a hide, so the form and its settings can
        ' be shown again; closes for other reasons go ahead.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            DoHidePreview()
        End If
    End Sub

    Private Sub frmAudio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' FontRuler sets bLargeFonts when "100" measures wider than 20 pixels in the status font;
        ' the three status labels then switch to 5-point Tahoma.
        FontRuler() ' check if we need large fonts
        If bLargeFonts = True Then ' we need them, re-size them
            Dim fontDX As New Font("Tahoma", 5, FontStyle.Regular)
            lblVolumeStatus.Font = fontDX
            lblSpeedStatus.Font = fontDX
            lblPitchStatus.Font = fontDX
        End If
        ' Defaults that PlayPreview maps to slider positions 100, 10 and 75.
        iSpeed = 100
        iVolume = 100
        iPitch = 1000
        slVolSlider.TrackerImageList = slImgExGray ' assign the proper images
        slSpeedSlider.TrackerImageList = slImgExBlk2 ' assign the proper images
        slPitchSlider.TrackerImageList = slImgExBlk2 ' assign the proper images
    End Sub

    Private Sub lblVolZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVolZero.Click
        ' DeltaVolume is also called directly, so the refresh does not depend on the slider
        ' raising ValueChange.
        slVolSlider.Value = 100 ' this will call deltavolume
        DeltaVolume()
    End Sub

    Private Sub lblVolPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVolPlus.Click
        slVolSlider.Value += 2
    End Sub

    Private Sub lblVolMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVolMinus.Click
        slVolSlider.Value -= 2
    End Sub

    Private Sub slVolSlider_ValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles slVolSlider.ValueChange
        DeltaVolume()
    End Sub

    Private Sub lblSpeedZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSpeedZero.Click
        slSpeedSlider.Value = 10  ' this will call deltaspeed
        DeltaSpeed()
    End Sub

    Private Sub lblSpeedPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSpeedPlus.Click
        slSpeedSlider.Value += 1
    End Sub

    Private Sub lblSpeedMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSpeedMinus.Click
        slSpeedSlider.Value -= 1
    End Sub

    Private Sub slSpeedSlider_ValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles slSpeedSlider.ValueChange
        DeltaSpeed()
    End Sub

    Private Sub slPitchSlider_ValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles slPitchSlider.ValueChange
        DeltaPitch()
    End Sub

    Private Sub lblPitchZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPitchZero.Click
        ' Unlike the volume and speed resets, this relies only on ValueChange to run DeltaPitch.
        slPitchSlider.Value = 75  ' this will call deltapitch
    End Sub

    Private Sub lblPitchPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPitchPlus.Click
        slPitchSlider.Value += 1
    End Sub

    Private Sub lblPitchMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPitchMinus.Click
        slPitchSlider.Value -= 1
    End Sub

    Private Sub FontRuler()
        Dim oSize As Integer = Me.CreateGraphics.MeasureString("100", lblSpeedStatus.Font).Width
        If oSize > 20 Then bLargeFonts = True
    End Sub

    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click
        'Critical error if we do not check to see if there is no number
        If mySoundNumber >= 10 Then
            ' bPaused is also read by btnPlay, which resumes instead of restarting while it is
            ' set.
            If bPaused = True Then
                AxABAX1.ResumeSound(CShort(mySoundNumber))
                bPaused = False
            Else
                AxABAX1.PauseSound(CShort(mySoundNumber))
                bPaused = True
            End If
        End If
    End Sub

#End Region

#Region " Change Pitch, Speed & Volume "

    Private Sub DeltaVolume()
        iVolume = slVolSlider.Value
        UpdateVolume()
    End Sub

    Private Sub DeltaPitch()
        ' Each slider step is 2 pitch units: slider 80 gives 850 + 80 / 5 * 10 = 1010, slider 70
        ' gives 990.
        iPitch = 850 + (slPitchSlider.Value / 5 * 10)
        UpdatePitch()
    End Sub

    Private Sub DeltaSpeed()
        ' Slider 10 gives speed 100; slider 15 gives 105, shown as "+5".
        iSpeed = 90 + slSpeedSlider.Value
        UpdateSpeed()
    End Sub

    Private Sub UpdatePitch()
        ShowPitch()
        ' With no handle the new pitch is only kept in iPitch for the next PlayPreview.
        If mySoundNumber > 0 Then AxABAX1.SetPitch(CShort(mySoundNumber), iPitch)
    End Sub

    Private Sub UpdateSpeed()

        If iSpeed > 100 Then
            lblSpeedStatus.Text = "+" & iSpeed - 100
        Else
            lblSpeedStatus.Text = iSpeed - 100
        End If
        If mySoundNumber > 0 Then AxABAX1.SetSpeed(CShort(mySoundNumber), CShort(iSpeed))
    End Sub

    Private Sub UpdateVolume()
        lblVolumeStatus.Text = iVolume
        ' Both volume arguments get the same value whatever myAudioMode is.
        If mySoundNumber > 0 Then AxABAX1.SetVolume(CShort(mySoundNumber), CShort(iVolume), CShort(iVolume))
    End Sub

#End Region

    Private Sub AxABAX1_PlayDone(ByVal sender As Object, ByVal e As AxABAXLib._DABAXEvents_PlayDoneEvent) Handles AxABAX1.PlayDone
        ' Events for other handles, such as a sound already discarded, are ignored; a match clears
        ' the handle so Play restarts the file.
        If e.wParam = mySoundNumber Then
            mySoundNumber = 0
            With PlayProgressBar1
                .Val1 = 0
                .Val2 = 0
                .Value = 0
            End With
        End If
    End Sub

    Private Sub AxABAX1_PlayTimeRemaining(ByVal sender As Object, ByVal e As AxABAXLib._DABAXEvents_PlayTimeRemainingEvent) Handles AxABAX1.PlayTimeRemaining
        If e.wParam = mySoundNumber Then
            ' With a length of 200000 (200 s) and 50 s remaining, tPos is 150, Val2 is 50 and
            ' Value is 100 - 50000 / 200000 * 100 = 75 percent.
            Dim tPos As Integer = (iTrackLength / 1000) - e.lParam ' this is the current track position (audio) in seconds
            With PlayProgressBar1
                .Val1 = tPos
                .Val2 = (iTrackLength / 1000) - tPos
                .Value = Int(100 - (((e.lParam * 1000) / iTrackLength) * 100))
            End With
        End If
    End Sub

End Class
