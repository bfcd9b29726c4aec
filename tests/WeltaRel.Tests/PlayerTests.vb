' Drives the library window's play, sound-editor, drag and audio-preference jobs on tracks the
' test writes, and checks what the program shows, stores or runs. Each test creates tracks through
' the shared Library helper and calls Scan so they reach the grid, then clicks buttons or menu
' items. Modal dialogs are answered through Answer with Library.Dialog callbacks, taken in the
' order the dialogs appear. Results that come later, such as player ticks or files written by
' external commands, are polled with Library.WaitFor. Registry values are written before the click
' that reads them.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports WeltaRel

''' <summary>
''' The player, the sound editor, the drag out of the library and the audio preferences, on tracks
''' the test writes, from the library window behind the licence gate.
''' </summary>
Public Class PlayerTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so each test gets its own Library,
    ''' released again in Dispose.
    ''' </summary>
    Private ReadOnly library As New Library

    Public Sub Dispose() Implements IDisposable.Dispose
        library.Dispose()
    End Sub

    <Fact>
    Public Sub ThePlayerPlaysPausesSeeksAndStopsTheTrackAsItsTimeLeftFalls()
        library.Mp3("a.mp3", 200)
        library.Scan()
        ' The start has run the audio engine, as the built-in player is on (AMPSPreview "1").
        library.main.btnPlay.PerformClick()
        ' The asserts read Val2 as whole seconds left and Val1 as seconds played: after one second
        ' of the 0:07 track they expect 6 and 1.
        Dim bar As PlayProgressBar4.PlayProgressBar4 = fAudio.PlayProgressBar1

        Assert.True(fAudio.Visible)
        Assert.Equal("a.mp3", fAudio.lblFileName.Text)
        Assert.Equal("0:07", fAudio.lblTrackTime.Text)
        ' The result of WaitFor is ignored here; the Assert.Equal that follows reports the actual
        ' value if the wait ran out.
        Library.WaitFor(Function() bar.Val2 = 7)
        Assert.Equal(7, bar.Val2)
        Library.WaitFor(Function() bar.Val2 = 6)
        Assert.Equal(6, bar.Val2)
        Assert.Equal(1, bar.Val1)

        fAudio.btnPause.PerformClick()
        ' A condition that never holds turns WaitFor into a plain delay of 1.2, longer than one
        ' tick, so a paused player that still counted would have moved Val2 off 6.
        Library.WaitFor(Function() False, 1.2)
        Assert.Equal(6, bar.Val2)
        ' A click at the middle of the bar moves to 3.5 s of the 7 s that the control gives as the
        ' length; Play resumes there, 3.7 s before the end, which is 2 s left at the next report.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar,
            New Object() {New MouseEventArgs(MouseButtons.Left, 1, bar.Width \ 2, 5, 0)})
        ' Play resumes from the position the click set, not from where the pause left off.
        fAudio.btnPlay.PerformClick()
        Library.WaitFor(Function() bar.Val2 = 2)
        Assert.Equal(2, bar.Val2)
        Assert.Equal(71, bar.Value)

        ' Volume, speed and pitch show their change from neutral.
        fAudio.slVolSlider.Value = 120
        ' The labels expect speed 15 to read +5, so 10 is neutral, and pitch 80 to read +1.0 with
        ' one decimal; volume is shown as its raw value.
        fAudio.slSpeedSlider.Value = 15
        fAudio.slPitchSlider.Value = 80
        Assert.Equal("120", fAudio.lblVolumeStatus.Text)
        Assert.Equal("+5", fAudio.lblSpeedStatus.Text)
        Assert.Equal("+1.0", fAudio.lblPitchStatus.Text)

        ' Stop zeroes the time left at once, and the delay after it shows that no playback goes on
        ' updating the bar.
        fAudio.btnStop.PerformClick()
        Assert.Equal(0, bar.Val2)
        Library.WaitFor(Function() False, 1.2)
        Assert.Equal(0, bar.Val2)
    End Sub

    <Fact>
    Public Sub ATrackTheAudioEngineCannotPlayPlaysInThePlayerOfThePreferences()
        ' New Byte(999) gives 1000 zero bytes, not a real track, so the built-in engine cannot
        ' play it and the click falls through to the player set in the preferences.
        File.WriteAllBytes(Path.Combine(library.sFolder, "a.m4a"), New Byte(999) {})
        library.Scan()
        Dim sPlayed As String = Path.Combine(library.sFolder, "played.m4a")
        ' As the Audio Player page saves an external player, with %file% for the track.
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "Player", "2")
        ' With these values the command is cp "<track>" played.m4a, so the copy appearing proves
        ' the external player ran with %file% replaced by the track's path.
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayerPath", "cp")
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayParams", """%file%"" " & sPlayed)

        library.main.btnPlay.PerformClick()

        Assert.True(Library.WaitFor(Function() File.Exists(sPlayed)))
        ' The built-in player window stays hidden and the audio engine stays ready after handing
        ' the track off.
        Assert.False(fAudio.Visible)
        Assert.True(library.main.bAudioReady)

        ' Without stored parameters the player gets the track.
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayerPath", "gzip")
        ' With no parameters the track's path alone is passed, so gzip compresses a.m4a into
        ' a.m4a.gz beside it.
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "PlayParams", "")

        library.main.btnPlay.PerformClick()

        Assert.True(Library.WaitFor(Function() File.Exists(Path.Combine(library.sFolder, "a.m4a.gz"))))
    End Sub

    <Fact>
    Public Sub OpenInSoundEditorRunsTheCommandOfThePreferencesOnTheTrack()
        library.Mp3("a.mp3", 10)
        library.Scan()
        Dim sEdited As String = Path.Combine(library.sFolder, "edited.mp3")
        ' As the Audio Editor page saves an editor: on, and its command with %file% for the track.
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "SoundEditor", "1")
        fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Programs", "Target", "cp ""%file%"" " & sEdited)

        library.main.btnEdit.PerformClick()

        Assert.True(Library.WaitFor(Function() File.Exists(sEdited)))
        ' Checking the size shows that cp copied the whole track, not just that a file was
        ' created.
        Assert.Equal(1440, New FileInfo(sEdited).Length)
    End Sub

    ''' <summary>
    ''' These Xlib calls let the test move the real pointer and send button events on a second
    ''' display connection while the drag started on the panel holds the main thread.
    ''' </summary>
    <DllImport("libX11")>
    Private Shared Function XOpenDisplay(ByVal sName As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")>
    Private Shared Function XDefaultRootWindow(ByVal display As IntPtr) As IntPtr
    End Function
    <DllImport("libX11")>
    Private Shared Function XWarpPointer(ByVal display As IntPtr, ByVal src As IntPtr, ByVal dest As IntPtr, ByVal srcX As Integer, ByVal srcY As Integer, ByVal srcWidth As UInteger, ByVal srcHeight As UInteger, ByVal x As Integer, ByVal y As Integer) As Integer
    End Function
    <DllImport("libX11")>
    Private Shared Function XSendEvent(ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByVal xEvent As Byte()) As Integer
    End Function
    <DllImport("libX11")>
    Private Shared Function XFlush(ByVal display As IntPtr) As Integer
    End Function
    <DllImport("libX11")>
    Private Shared Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    <Fact>
    Public Sub DraggingFromTheDragPanelDropsTheSelectedVisibleTracks()
        For Each sName As String In {"a.mp3", "b.mp3", "c.mp3"}
            library.Mp3(sName, 10)
        Next
        library.Scan()
        ' The drop must list a and c, which relies on the first row being selected already after
        ' Scan; selecting the third row adds c and leaves b out.
        library.main.iGridLibrary.Rows(2).Selected = True
        Dim dropped As String() = Nothing
        ' The target covers 600 to 800 by 400 to 600 on screen, so the point (700, 500) the
        ' pointer is moved to is its centre.
        Dim target As New Form With {.AllowDrop = True, .StartPosition = FormStartPosition.Manual, .Location = New Point(600, 400), .Size = New Size(200, 200)}
        ' A drop target must set an effect in DragEnter, or the drag treats the drop as refused
        ' and DragDrop never fires.
        AddHandler target.DragEnter, Sub(sender, e) e.Effect = DragDropEffects.Copy
        AddHandler target.DragDrop, Sub(sender, e) dropped = CType(e.Data.GetData(DataFormats.FileDrop), String())
        target.Show()
        ' Processing pending messages gets the target form onto the screen before the pointer is
        ' moved over it.
        Application.DoEvents()
        ' The drag holds the pointer until the button is let go: another connection to the display
        ' moves the pointer onto the target, then lets the button go over the drag panel.
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim root As IntPtr = XDefaultRootWindow(display)
        Dim panel As IntPtr = library.main.pnlDrag.Handle
        Dim start As Point = library.main.pnlDrag.PointToScreen(New Point(5, 5))
        ' The pointer starts at (5, 5) in panel coordinates, the same point the mouse-down below
        ' reports.
        XWarpPointer(display, IntPtr.Zero, root, 0, 0, 0, 0, start.X, start.Y)
        XFlush(display)
        ' Shared with the helper thread: it is set once the drag call returns, ending the
        ' resending of the release.
        Dim bEnded As Boolean = False
        Dim mouse As New Threading.Thread(Sub()
                                              ' The pause gives the main thread time to enter the
                                              ' drag loop before the pointer moves.
                                              Threading.Thread.Sleep(300)
                                              XWarpPointer(display, IntPtr.Zero, root, 0, 0, 0, 0, 700, 500)
                                              XFlush(display)
                                              ' An XButtonEvent: ButtonRelease of button 1, with button 1 down;
                                              ' sent again while the drag goes on.
                                              Dim xEvent(191) As Byte
                                              BitConverter.GetBytes(5).CopyTo(xEvent, 0)
                                              BitConverter.GetBytes(panel.ToInt64()).CopyTo(xEvent, 32)
                                              BitConverter.GetBytes(root.ToInt64()).CopyTo(xEvent, 40)
                                              BitConverter.GetBytes(&H100).CopyTo(xEvent, 80)
                                              BitConverter.GetBytes(1).CopyTo(xEvent, 84)
                                              BitConverter.GetBytes(1).CopyTo(xEvent, 88)
                                              ' Up to 20 sends, 500 ms apart (about 10 s),
                                              ' stopping as soon as the main thread reports the
                                              ' drag over.
                                              For i As Integer = 1 To 20
                                                  Threading.Thread.Sleep(500)
                                                  If bEnded Then Exit For
                                                  XSendEvent(display, panel, False, IntPtr.Zero, xEvent)
                                                  XFlush(display)
                                              Next
                                              ' The helper thread closes the connection itself,
                                              ' after its last use of it.
                                              XCloseDisplay(display)
                                          End Sub)
        mouse.Start()

        ' OnMouseDown is protected, so it is invoked by reflection; the test relies on the call
        ' returning only once the drag has ended.
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(library.main.pnlDrag,
            New Object() {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
        bEnded = True
        ' Joining waits for the helper to stop sending and close its connection before the test
        ' goes on.
        mouse.Join()
        ' The drop comes after the drag has ended.
        Library.WaitFor(Function() dropped IsNot Nothing)
        target.Dispose()

        Assert.Equal({Path.Combine(library.sFolder, "a.mp3"), Path.Combine(library.sFolder, "c.mp3")}, dropped)
    End Sub

    <Fact>
    Public Sub PreferencesSetTheAudioDeviceAndModeAndRestartTheAudioEngine()
        Dim devices As New List(Of String)
        ' The first callback picks the preferences row whose text is Audio Player and opens its
        ' audio settings, which the second callback answers before the preferences close.
        Using New Answer(Library.Dialog(Of frmPreferences)(Sub(p)
                                                              p.iGridPrefs.CurRow = p.iGridPrefs.Rows.Cast(Of TenTec.Windows.iGridLib.iGRow).First(Function(r) r.RowTextCell.Text = "Audio Player")
                                                              p.cmdAmpsAudio.PerformClick()
                                                              p.btnClose.PerformClick()
                                                          End Sub),
                         Library.Dialog(Of frmCustAudio)(Sub(f)
                                                            ' The device list is copied out while the dialog is
                                                            ' open, to be checked after it closes.
                                                            devices.AddRange(f.cmbAudioDevice.Items.Cast(Of String))
                                                            f.rbStereo.Checked = True
                                                            f.cmdOK.PerformClick()
                                                        End Sub))
            library.main.OptionsToolStripMenuItem.PerformClick()
        End Using

        ' Only one device is offered, and its index 0 is what gets saved as AudioDevice.
        Assert.Equal({"0 - Silent output (stand-in, no sound)"}, devices)
        Assert.Equal("Stereo", fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AudioMode", ""))
        Assert.Equal("0", fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", "AudioDevice", ""))
        ' The saved mode also reaches the program's current audio mode, and the engine is ready
        ' again after its restart.
        Assert.Equal(AudioMode.Stereo, myAudioMode)
        Assert.True(library.main.bAudioReady)
    End Sub
End Class
