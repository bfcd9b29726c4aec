Imports System.IO
Imports System.Reflection
Imports WeltaRel

''' <summary>
''' The player, the sound editor, the drag out of the library and the audio preferences, on tracks
''' the test writes, from the library window behind the licence gate.
''' </summary>
Public Class PlayerTests
    Implements IDisposable

    Private ReadOnly library As New Library

    Public Sub Dispose() Implements IDisposable.Dispose
        library.Dispose()
    End Sub

    <Fact>
    Public Sub ThePlayerPlaysPausesSeeksAndStopsTheTrackAsItsTimeLeftFalls()
        library.Add(library.Mp3("a.mp3", 200))
        ' The start runs the audio engine when the built-in player is on (AMPSPreview "1").
        library.main.StartOCX()
        library.main.btnPlay.PerformClick()
        Dim bar As PlayProgressBar4.PlayProgressBar4 = fAudio.PlayProgressBar1

        Assert.True(fAudio.Visible)
        Assert.Equal("a.mp3", fAudio.lblFileName.Text)
        Assert.Equal("0:07", fAudio.lblTrackTime.Text)
        Library.WaitFor(Function() bar.Val2 = 7)
        Assert.Equal(7, bar.Val2)
        Library.WaitFor(Function() bar.Val2 = 6)
        Assert.Equal(6, bar.Val2)
        Assert.Equal(1, bar.Val1)

        fAudio.btnPause.PerformClick()
        Library.WaitFor(Function() False, 1.2)
        Assert.Equal(6, bar.Val2)
        ' A click at the middle of the bar moves to 3.5 s of the 7 s that the control gives as the
        ' length; Play resumes there, 3.7 s before the end, which is 2 s left at the next report.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar,
            New Object() {New MouseEventArgs(MouseButtons.Left, 1, bar.Width \ 2, 5, 0)})
        fAudio.btnPlay.PerformClick()
        Library.WaitFor(Function() bar.Val2 = 2)
        Assert.Equal(2, bar.Val2)
        Assert.Equal(71, bar.Value)

        ' Volume, speed and pitch show their change from neutral.
        fAudio.slVolSlider.Value = 120
        fAudio.slSpeedSlider.Value = 15
        fAudio.slPitchSlider.Value = 80
        Assert.Equal("120", fAudio.lblVolumeStatus.Text)
        Assert.Equal("+5", fAudio.lblSpeedStatus.Text)
        Assert.Equal("+1.0", fAudio.lblPitchStatus.Text)

        fAudio.btnStop.PerformClick()
        Assert.Equal(0, bar.Val2)
        Library.WaitFor(Function() False, 1.2)
        Assert.Equal(0, bar.Val2)
    End Sub

    <Fact>
    Public Sub OpenInSoundEditorRunsTheCommandOfThePreferencesOnTheTrack()
        library.Add(library.Mp3("a.mp3", 10))
        Dim sEdited As String = Path.Combine(library.sFolder, "edited.mp3")
        ' As the Audio Editor page saves an editor: on, and its command with %file% for the track.
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "SoundEditor", "1")
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "Target", "cp ""%file%"" " & sEdited)

        library.main.btnEdit.PerformClick()

        Assert.True(Library.WaitFor(Function() File.Exists(sEdited)))
        Assert.Equal(1440, New FileInfo(sEdited).Length)
    End Sub
End Class
