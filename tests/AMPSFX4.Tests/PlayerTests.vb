' The constructor gives each test a fresh temporary folder, points the settings and path globals
' at it, and replays frmMain's start-up steps on the default instance before the test body runs;
' Dispose then drops that instance and deletes the folder. Private frmMain steps are reached by
' name through Run, control events through Raise, and file drops through Drop, while Wav writes
' real sound files to load. Answer drives the dialogs an action opens, and its steps use Click and
' ChooseFile. WaitFor pumps messages for timed events, and Cell, History and Library read the
' results back from the grids.
Imports System.IO
Imports System.Reflection

''' <summary>
''' The player's jobs, each through frmMain and its dialogs as the program calls them. A start stops
''' at the licence gate, so each test begins behind it: frmMain's default instance, never shown, runs
''' the start-up steps that follow the gate in frmMain_Load, with its settings and its folder tree
''' in a folder of the test's own. Modal dialogs and message boxes are answered by a timer that runs
''' inside their modal loop.
''' </summary>
Public Class PlayerTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID keeps each test's folder apart, and the trailing separator lets file names be
    ''' appended directly, as in sRoot &amp; "fx\".
    ''' </summary>
    Private ReadOnly sRoot As String = Path.Combine(Path.GetTempPath(), "ampsfx-" & Guid.NewGuid().ToString("N")) & "/"
    Private ReadOnly main As frmMain

    ''' <summary>
    ''' The settings file and the globals iniAmpsFx, sBasePath and bRTL are set first, before
    ''' frmMain's default instance is first read, so its creation and the steps below already find
    ''' them; LoadTracks(0, 0) comes last, after the grids are prepared and reset.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(sRoot)
        iniAmpsFx = New XMLINI(sRoot & "SettingsAmpsFx.xml")
        iniAmpsFx.SaveSetting("General", "RootPath", sRoot)
        sBasePath = sRoot & "fx\"
        bRTL = False
        ' Reading the My.Forms property creates the default instance on first use; since it is
        ' never shown, Load does not run, which is why its later steps are called one by one here.
        main = Global.AMPSFX4.My.MyProject.Forms.frmMain
        Run("PrepareHistoryGrid")
        main.StartOCX()
        ' LiveSounds is a private instance field, so reflection gives it a new, empty VB
        ' Collection; GetField finds only a field of exactly this name declared on frmMain.
        GetType(frmMain).GetField("LiveSounds", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, New Collection)
        CheckPaths()
        Run("ResetGrid")
        Run("DoPrepareFonts")
        Run("LoadTracks", 0, 0)
    End Sub

    ''' <summary>
    ''' Assigning Nothing to a My.Forms property disposes the default instance, so the next test
    ''' gets a new one; the recursive delete removes every file the test wrote.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Global.AMPSFX4.My.MyProject.Forms.frmMain = Nothing
        Directory.Delete(sRoot, True)
    End Sub

    ''' <summary>
    ''' Only non-public instance methods of frmMain are found, and the name must match one method,
    ''' as GetMethod without parameter types fails on an overloaded name; errors come wrapped in a
    ''' TargetInvocationException, and a Sub returns Nothing.
    ''' </summary>
    Private Function Run(ByVal sName As String, ByVal ParamArray args() As Object) As Object
        Return GetType(frmMain).GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, args)
    End Function

    ''' <summary>
    ''' Raises a control's event as Windows Forms does, through its protected On... method.
    ''' </summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal sOn As String, ByVal e As EventArgs)
        ' The On... method is looked up on Control but invoked on c, so a derived control's
        ' override runs through virtual dispatch and the event's handlers fire as for real input;
        ' e must have the type that method takes, such as KeyEventArgs for OnKeyDown.
        GetType(Control).GetMethod(sOn, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>
    ''' FileDrop data holding a string array is the form Windows Forms gives for dragged files; key
    ''' state and position are 0, and Copy is both allowed and chosen.
    ''' </summary>
    Private Shared Function Drop(ByVal ParamArray sFiles() As String) As DragEventArgs
        Return New DragEventArgs(New DataObject(DataFormats.FileDrop, sFiles), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
    End Function

    ''' <summary>
    ''' Writes a silent 8 kHz 8-bit mono WAV file of whole seconds into the test's folder.
    ''' </summary>
    Private Function Wav(ByVal sName As String, ByVal iSeconds As Integer) As String
        Dim sPath As String = sRoot & sName & ".wav"
        Using w As New BinaryWriter(File.Create(sPath))
            ' The RIFF size counts everything after its own field: 4 bytes of "WAVE", the 24-byte
            ' fmt chunk and the 8-byte data header make 36, plus the samples, so 2 seconds gives
            ' 36 + 16000 = 16036; the ASCII letters go out one byte each.
            w.Write("RIFF".ToCharArray()) : w.Write(36 + 8000 * iSeconds) : w.Write("WAVEfmt ".ToCharArray())
            ' The fmt chunk is 16 bytes: PCM format 1, one channel, 8000 samples a second, 8000
            ' bytes a second (8000 × 1 channel × 1 byte), block alignment 1, 8 bits per sample.
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write("data".ToCharArray()) : w.Write(8000 * iSeconds)
            ' Each sample is 128, the midpoint of unsigned 8-bit PCM, so the sound is silent and
            ' lasts exactly iSeconds.
            w.Write(Enumerable.Repeat(CByte(128), 8000 * iSeconds).ToArray())
        End Using
        Return sPath
    End Function

    ''' <summary>
    ''' Runs an action that opens modal windows and hands each one, as it shows, to the next step,
    ''' which answers or closes it; a window that a step opens is answered by an Answer inside that
    ''' step, as a timer does not tick again while its handler runs. Returns the windows' captions;
    ''' a failing step closes its window and its error is thrown when the action is done.
    ''' </summary>
    Private Shared Function Answer(ByVal action As Action, ByVal ParamArray steps() As Action(Of Form)) As String
        ' Forms that were open before the action are never handed to a step, so only windows that
        ' the action opens count.
        Dim before As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim seen As New List(Of Form)
        Dim sCaptions As String = ""
        Dim failure As Exception = Nothing
        ' A Windows Forms timer ticks on this thread through whichever message loop is running,
        ' including a modal ShowDialog loop, so each step runs while its dialog is up.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' A form is taken only once it is both modal and visible,
                                       ' so a dialog still being built waits for a later tick;
                                       ' seen stops one dialog from reaching two steps.
                                       If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) AndAlso Not before.Contains(f) Then
                                           seen.Add(f)
                                           sCaptions &= f.Text & "|"
                                           Try
                                               ' Steps are taken in the order the dialogs appear; a
                                               ' dialog beyond the last step makes the index fail,
                                               ' which is caught like any other failure and closes
                                               ' that dialog.
                                               steps(seen.Count - 1)(f)
                                           Catch ex As Exception
                                               ' Only the first failure is kept, and it becomes the
                                               ' inner exception below.
                                               failure = If(failure, ex)
                                               f.Close()
                                           End Try
                                           ' Only one dialog is handled per tick, because handling
                                           ' it may open or close forms.
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        ' The action runs synchronously and returns only when the modal windows it opened have
        ' closed.
        action()
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("A dialog step failed", failure)
        ' For example, two "Edit Locked" boxes answered in turn give "Edit Locked|Edit Locked|".
        Return sCaptions
    End Function

    ''' <summary>
    ''' Clicks the window's button with this text, as a message box's Yes, No or OK.
    ''' </summary>
    Private Shared Sub Click(ByVal f As Form, ByVal sText As String)
        ' Ampersands are mnemonic markers, so "&Yes" matches "Yes"; only direct children are
        ' searched, and a missing button makes First throw, which Answer records as a failed step.
        CType(f.Controls.Cast(Of Control).First(Function(c) TypeOf c Is Button AndAlso c.Text.Replace("&", "") = sText), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Types a full path into a file dialog's name box and clicks Open or Save.
    ''' </summary>
    Private Shared Sub ChooseFile(ByVal f As Form, ByVal sPath As String)
        ' The name box is taken to be the first editable drop-down combo among the dialog's direct
        ' children.
        f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = sPath
        ' A Save button marks a save dialog; any other dialog is confirmed with Open.
        Click(f, If(f.Controls.OfType(Of Button).Any(Function(b) b.Text = "Save"), "Save", "Open"))
    End Sub

    ''' <summary>
    ''' Pumps the message loop, where the engine raises its events, until done or a few seconds pass.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        ' The wait stops after 8000 ms without an error, leaving the assertions that follow to
        ' report what did not happen.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While Not done() AndAlso sw.ElapsedMilliseconds < 8000
            ' DoEvents lets timer ticks and engine events reach their handlers on this thread; the
            ' sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Text is the displayed text, so numbers come back as strings such as "1" or "1000".
    ''' </summary>
    Private Function Cell(ByVal iRow As Integer, ByVal sKey As String) As String
        Return main.iGridFX.Cells(iRow, sKey).Text
    End Function

    ''' <summary>
    ''' Row 0 holds the newest event: after Applause and then Bell play, History(0) is "Play Bell".
    ''' </summary>
    Private Function History(ByVal iRow As Integer) As String
        Return main.iGridHistory.Cells(iRow, "Event").Text
    End Function

    <Fact>
    Public Sub PickingABankAndASectionShowsTheirNamesAndTracks()
        ' A slot's row is bank × 100 + section × 10 + slot, as in Library; so row 300 names bank
        ' 3, row 340 names section 4 of it, and row 342 is that section's slot 2, shown on
        ' lblTrack2.
        main.iGridFX.Cells(300, "Bank").Value = "Drums"
        main.iGridFX.Cells(340, "Section").Value = "Kicks"
        main.ProcessFileAdd(342, Wav("Kick", 1))

        Raise(main.Bank3, "OnClick", EventArgs.Empty)
        Raise(main.Section4, "OnClick", EventArgs.Empty)

        ' Only the clicked bank and section buttons are expected to be checked; Bank0 and Section0
        ' are cleared.
        Assert.Equal("Drums|Kicks|True|False|True|False", String.Join("|", main.Bank3.Text, main.Section4.Text, main.Bank3.Checked, main.Bank0.Checked, main.Section4.Checked, main.Section0.Checked))
        ' The empty slot 341 is expected to show its row number as its name.
        Assert.Equal("Kick|0:01|341", main.lblTrack2.Text & "|" & main.lblEnds2.Text & "|" & main.lblTrack1.Text)
    End Sub

    <Fact>
    Public Sub APlayButtonOrADigitKeyPlaysItsSlot()
        main.ProcessFileAdd(3, Wav("Applause", 2))
        main.ProcessFileAdd(5, Wav("Bell", 2))

        Raise(main.Button3, "OnClick", EventArgs.Empty)
        Raise(main.iGridFX, "OnKeyDown", New KeyEventArgs(Keys.NumPad5))

        ' A playing slot's grid row is made visible; the stop tests expect it to be hidden again.
        Assert.True(main.iGridFX.Rows(3).Visible AndAlso main.iGridFX.Rows(5).Visible)
        Assert.Equal("0:00|0:00|Play Bell|Play Applause", String.Join("|", Cell(3, "Status"), Cell(5, "Status"), History(0), History(1)))
        ' Button images are named by slot, warm while playing and cold when idle; Button4 was
        ' never played.
        Assert.Equal("3_warm.png|5_warm.png|4_cold.png", String.Join("|", main.Button3.Appearance.Image, main.Button5.Appearance.Image, main.Button4.Appearance.Image))
    End Sub

    <Fact>
    Public Sub AStopButtonOrCtrlAndADigitStopsItsSlot()
        main.ProcessFileAdd(3, Wav("Applause", 2))
        main.ProcessFileAdd(5, Wav("Bell", 2))
        ' RequestPlay takes the row as text, here padded to three digits.
        main.RequestPlay("003")
        main.RequestPlay("005")

        Raise(main.Stop3, "OnClick", EventArgs.Empty)
        ' Ctrl with the digit 5 stops slot 5 even while the history grid has the keys.
        Raise(main.iGridHistory, "OnKeyDown", New KeyEventArgs(Keys.D5 Or Keys.Control))

        Assert.False(main.iGridFX.Rows(3).Visible OrElse main.iGridFX.Rows(5).Visible)
        Assert.Equal("0|0|Stop Bell|Stop Applause", String.Join("|", Cell(3, "SoundNumb"), Cell(5, "SoundNumb"), History(0), History(1)))
        Assert.Equal("3_cold.png|5_cold.png", main.Button3.Appearance.Image & "|" & main.Button5.Appearance.Image)
    End Sub

    <Fact>
    Public Sub APlayShowsItsTimeLeftAndEndsWhileALoopRestarts()
        main.ProcessFileAdd(1, Wav("Wind", 2))
        main.ProcessFileAdd(2, Wav("Rain", 1))
        ' Loop 1 makes Rain start again when it ends.
        main.iGridFX.Cells(2, "Loop").Value = 1
        main.RequestPlay("001")
        main.RequestPlay("002")
        Dim sFirstRain As String = Cell(2, "SoundNumb")
        Dim sTimesLeft As String = ""

        ' Each new lblTime1 text is recorded once, as ticks may repeat a value; the wait ends when
        ' Wind's row is hidden and Rain's status reads 0:02.
        WaitFor(Function()
                    If main.lblTime1.Text <> "" AndAlso Not sTimesLeft.EndsWith(main.lblTime1.Text & " ") Then sTimesLeft &= main.lblTime1.Text & " "
                    Return Not main.iGridFX.Rows(1).Visible AndAlso Cell(2, "Status") = "0:02"
                End Function)

        Assert.EndsWith("0:01 0:00 ", sTimesLeft)
        Assert.Equal("0|", Cell(1, "SoundNumb") & "|" & main.lblTime1.Text)
        Assert.True(main.iGridFX.Rows(2).Visible)
        ' A different SoundNumb shows that Rain was started again rather than kept playing.
        Assert.NotEqual(sFirstRain, Cell(2, "SoundNumb"))
        Assert.Equal("0:02|Loop Rain", main.lblTime2.Text & "|" & History(0))
    End Sub

    <Fact>
    Public Sub DroppedFilesFillConsecutiveSlotsWithTheirLengths()
        Dim sNotes As String = sRoot & "notes.txt"
        File.WriteAllText(sNotes, "not a sound")

        ' Files dropped on Button8 fill slots 8, 9 and 10 in drop order; the text file fails to
        ' load, so slot 9 keeps its "009" name and Ready 0, while Gong still lands in slot 10.
        Raise(main.Button8, "OnDragDrop", Drop(Wav("Door", 1), sNotes, Wav("Gong", 3)))

        Assert.Equal("Door|1|0:01|1", String.Join("|", Cell(8, "Name"), Cell(8, "Length"), Cell(8, "VisualLength"), Cell(8, "Ready")))
        Assert.Equal("009|0", Cell(9, "Name") & "|" & Cell(9, "Ready"))
        Assert.Equal("Gong|3|" & sRoot & "Gong.wav", String.Join("|", Cell(10, "Name"), Cell(10, "Length"), Cell(10, "FullPath")))
        Assert.Equal(sRoot & "Gong.wav|" & sNotes, History(0) & "|" & History(1))
        ' The asterisk marks unsaved changes, which the exit test then meets as a prompt to save.
        Assert.Equal("Door|0:01|AMPSfx - Untitled*", main.lblTrack8.Text & "|" & main.lblEnds8.Text & "|" & main.Text)
    End Sub

    <Fact>
    Public Sub EditTrackPlaysStopsAndSavesTheSlot()
        main.ProcessFileAdd(0, Wav("Door", 1))
        Dim sThunder As String = Wav("Thunder", 3)
        Dim sPicture As String = sRoot & "fx/graphics/cloud.png"
        Using picture As New Bitmap(32, 32)
            picture.Save(sPicture, Imaging.ImageFormat.Png)
        End Using
        Dim sPlaying As String = ""

        ' The nested Answer calls work because this outer tick handler is still running, so its
        ' timer cannot tick again until the step returns.
        Answer(Sub() Raise(main.lblTrack0, "OnDoubleClick", EventArgs.Empty),
               Sub(f)
                   Dim edit As frmEditTrack = CType(f, frmEditTrack)
                   sPlaying = edit.txtName.Text & "|"
                   Answer(Sub() edit.cmdBrowseFile.PerformClick(), Sub(d) ChooseFile(d, sThunder))
                   Answer(Sub() edit.cmdPick.PerformClick(), Sub(d) ChooseFile(d, sPicture))
                   ' txtGraphic is expected to show only the file name, while the Graphic cell
                   ' keeps the full path.
                   sPlaying &= edit.txtGraphic.Text & "|"
                   edit.btnPlay.PerformClick()
                   sPlaying &= Cell(0, "SoundNumb") & "|"
                   edit.txtName.Text = "Storm"
                   edit.txtComment.Text = "Act 2"
                   edit.chkLoop.Checked = True
                   edit.slVolSlider.Value = 150
                   edit.slSpeedSlider.Value = 15
                   edit.slPitchSlider.Value = 120
                   edit.btnStop.PerformClick()
                   sPlaying &= Cell(0, "SoundNumb")
                   edit.cmdOK.PerformClick()
               End Sub)

        ' SoundNumb must be positive while btnPlay's sound plays and 0 after btnStop.
        Assert.Matches("^Door\|cloud.png\|[1-9][0-9]*\|0$", sPlaying)
        ' Speed and pitch are stored in other units than their slider positions (15 becomes 105,
        ' 120 becomes 1100), while volume 150 is kept; a looping slot shows LOOP, and Length 3
        ' comes from the 3-second file.
        Assert.Equal("Storm|Act 2|" & sThunder & "|" & sPicture & "|1|LOOP|3|150|105|1100",
                     String.Join("|", Cell(0, "Name"), Cell(0, "Comment"), Cell(0, "FullPath"), Cell(0, "Graphic"), Cell(0, "Loop"), Cell(0, "VisualLength"), Cell(0, "Length"), Cell(0, "Volume"), Cell(0, "Speed"), Cell(0, "Pitch")))
        Assert.Equal("Storm|Act 2|LOOP|AMPSfx - Untitled*|{Width=32, Height=32}", String.Join("|", main.lblTrack0.Text, main.lblComments0.Text, main.lblEnds0.Text, main.Text, main.pbTrack0.Image.Size))
    End Sub

    <Fact>
    Public Sub ClearsInEditTrackDropTheGraphicAndBlankTheSlot()
        main.ProcessFileAdd(0, Wav("Door", 1))
        main.iGridFX.Cells(0, "Graphic").Value = sRoot & "cloud.png"
        main.iGridFX.Cells(0, "Volume").Value = 150
        main.iGridFX.Cells(0, "Speed").Value = 105
        main.iGridFX.Cells(0, "Pitch").Value = 1100

        Dim sCaptions As String = ""
        Dim sGraphic As String = Nothing
        Answer(Sub() Raise(main.lblComments0, "OnDoubleClick", EventArgs.Empty),
                                         Sub(f)
                                             Dim edit As frmEditTrack = CType(f, frmEditTrack)
                                             edit.cmdGraphicClear.PerformClick()
                                             edit.btnSave.PerformClick()
                                             sGraphic = Cell(0, "Graphic")
                                             ' btnClear asks once, under "Clear Entry", and Yes
                                             ' blanks the slot; the window is then closed by hand.
                                             sCaptions = Answer(Sub() edit.btnClear.PerformClick(), Sub(box) Click(box, "Yes"))
                                             f.Close()
                                         End Sub)
        Dim iEvents As Integer = main.iGridHistory.Rows.Count
        ' Playing the blanked slot is expected to add no history row.
        main.RequestPlay("0")

        Assert.Equal("", sGraphic)
        Assert.Equal("Clear Entry|", sCaptions)
        Assert.Equal("||", Cell(0, "Name") & "|" & Cell(0, "FullPath") & "|" & main.lblTrack0.Text)
        ' Clearing marks the slot not ready and resets volume, speed and pitch to 100, 100 and
        ' 1000.
        Assert.Equal("0|100|100|1000", String.Join("|", Cell(0, "Ready"), Cell(0, "Volume"), Cell(0, "Speed"), Cell(0, "Pitch")))
        Assert.Equal(iEvents, main.iGridHistory.Rows.Count)
    End Sub

    <Fact>
    Public Sub EditBankNamesRenamesBanksAndSections()
        Answer(Sub() main.mnuEditBank.PerformClick(),
               Sub(f)
                   Dim edit As frmEditBank = CType(f, frmEditBank)
                   ' Focus on the bank 2 box chooses bank 2, so the section boxes then rename that
                   ' bank's sections, and txtSection1 maps to row 210.
                   Raise(edit.txtBank2, "OnGotFocus", EventArgs.Empty)
                   edit.txtBank2.Text = "Drums"
                   Raise(edit.txtBank2, "OnValidated", EventArgs.Empty)
                   edit.txtSection1.Text = "Kicks"
                   Raise(edit.txtSection1, "OnValidated", EventArgs.Empty)
                   edit.txtSection3.Text = ""
                   ' An emptied section name falls back to its number, so row 230 reads "3", and
                   ' section 1 of bank 0 at row 10 still reads "1".
                   Raise(edit.txtSection3, "OnValidated", EventArgs.Empty)
                   edit.cmdOK.PerformClick()
               End Sub)

        Assert.Equal("Drums|Kicks|3|1", String.Join("|", Cell(200, "Bank"), Cell(210, "Section"), Cell(230, "Section"), Cell(10, "Section")))
        Assert.Equal("Drums", main.Bank2.Text)
    End Sub

    <Fact>
    Public Sub LockedEditingAndDraggingAreRefused()
        ' One click each locks editing and dragging, after which both items are expected to read
        ' unchecked.
        main.mnuEditTrackEdit.PerformClick()
        main.mnuEditTrackDrag.PerformClick()

        Dim sCaptions As String = Answer(Sub()
                                             Raise(main.lblTrack0, "OnDoubleClick", EventArgs.Empty)
                                             Raise(main.pnlTrack0, "OnDragDrop", Drop(Wav("Door", 1)))
                                         End Sub,
                                         Sub(box) Click(box, "OK"),
                                         Sub(box) Click(box, "OK"))

        Assert.Equal("Edit Locked|Edit Locked|", sCaptions)
        Assert.Equal("False|False|0", main.mnuEditTrackEdit.Checked & "|" & main.mnuEditTrackDrag.Checked & "|" & Cell(0, "Ready"))
    End Sub

    <Fact>
    Public Sub NewLibraryStopsTheSoundsAndBlanksTheSlots()
        main.ProcessFileAdd(3, Wav("Applause", 2))
        main.iGridFX.Cells(0, "Bank").Value = "Show"
        main.RequestPlay("003")

        ' Yes confirms the new library; the sound playing in slot 3 is stopped and logged, and the
        ' slots are blanked.
        Answer(Sub() main.mnuFileNewLibrary.PerformClick(), Sub(box) Click(box, "Yes"))

        Assert.False(main.iGridFX.Rows(3).Visible)
        ' Blank slots and banks fall back to their numbers, so bank 0 reads "0".
        Assert.Equal("003|0|0|0|Stop Applause", String.Join("|", Cell(3, "Name"), Cell(3, "Ready"), Cell(3, "SoundNumb"), Cell(0, "Bank"), History(0)))
        Assert.Equal("003|0|AMPSfx - Untitled", main.lblTrack3.Text & "|" & main.Bank0.Text & "|" & main.Text)
    End Sub

    <Fact>
    Public Sub LoadLibraryFillsBanksSectionsAndSlotsThatPlay()
        Dim sThunder As String = Wav("Thunder", 2)
        Dim sLibrary As String = sRoot & "Show.xml"
        ' A track's Number is its slot within its section and its element text is its comment, so
        ' Thunder goes to slot 3 of the first bank and section.
        File.WriteAllText(sLibrary, "<AMPS_FX_Library><Bank Name=""Show""><Section Name=""Act 1"">" &
                          "<Track Number=""3"" Name=""Thunder"" Graphic="""" Fullpath=""" & sThunder & """ Loop=""0"" Length=""2"" Volume=""90"" Speed=""100"" Pitch=""1000"">Storm</Track>" &
                          "</Section></Bank></AMPS_FX_Library>")

        Answer(Sub() main.mnuFileLoadLibrary.PerformClick(), Sub(d) ChooseFile(d, sLibrary))
        Raise(main.Button3, "OnClick", EventArgs.Empty)

        Assert.Equal("Show|Act 1|Thunder|Storm|0:02|AMPSfx - Show", String.Join("|", main.Bank0.Text, main.Section0.Text, main.lblTrack3.Text, main.lblComments3.Text, main.lblEnds3.Text, main.Text))
        Assert.True(main.iGridFX.Rows(3).Visible)
        Assert.Equal("Play Thunder|Load Show", History(0) & "|" & History(1))
    End Sub

    ''' <summary>
    ''' Bank and section names and every slot's saved fields, row by row.
    ''' </summary>
    Private Function Library() As String
        ' All 1000 rows are listed; bank names are read only at multiples of 100 and section names
        ' only at multiples of 10, so row 970 gives its section and no bank.
        Return String.Join(vbLf, From i In Enumerable.Range(0, 1000)
                                 Select String.Join("|", If(i Mod 100 = 0, Cell(i, "Bank"), ""), If(i Mod 10 = 0, Cell(i, "Section"), ""),
                                                    Cell(i, "Ready"), Cell(i, "Name"), Cell(i, "Comment"), Cell(i, "FullPath"), Cell(i, "Loop"),
                                                    Cell(i, "Length"), Cell(i, "Volume"), Cell(i, "Speed"), Cell(i, "Pitch")))
    End Function

    <Fact>
    Public Sub SaveAsAndSaveWriteALibraryThatLoadsBackTheSame()
        Raise(main.pnlTrack1, "OnDragDrop", Drop(Wav("Door", 1), Wav("Gong", 3)))
        main.iGridFX.Cells(500, "Bank").Value = "Spare"
        main.iGridFX.Cells(1, "Comment").Value = "first"
        ' Save As names the library after its file, and later edits go through Save into the same
        ' file without a dialog.
        Answer(Sub() main.mnuFileSaveAs.PerformClick(), Sub(d) ChooseFile(d, sRoot & "Show.xml"))
        Dim sCaption As String = main.Text
        main.iGridFX.Cells(970, "Section").Value = "Encore"
        main.iGridFX.Cells(2, "Loop").Value = 1
        main.mnuFileSaveLibrary.PerformClick()
        Dim sSaved As String = Library()

        Answer(Sub() main.mnuFileNewLibrary.PerformClick(), Sub(box) Click(box, "Yes"))
        ' DoLoadLibrary loads the path without an open dialog, and every row must match what was
        ' saved.
        Run("DoLoadLibrary", sRoot & "Show.xml")

        Assert.Equal("AMPSfx - Show|AMPSfx - Show", sCaption & "|" & main.Text)
        Assert.Equal(sSaved, Library())
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveADirtyLibraryThenWhetherToQuit()
        Raise(main.lblTrack4, "OnDragDrop", Drop(Wav("Door", 1)))

        ' Exit asks to save a changed library, Yes leads to Save As, and the quit question is then
        ' answered No, so the window stays with its new caption.
        Dim sCaptions As String = Answer(Sub() main.mnuFileExit.PerformClick(),
                                         Sub(box) Click(box, "Yes"),
                                         Sub(d) ChooseFile(d, sRoot & "Night.xml"),
                                         Sub(box) Click(box, "No"))

        Assert.Equal("New library|Save As|Exit AMPSfx|", sCaptions)
        Assert.Contains("Name=""Door""", File.ReadAllText(sRoot & "Night.xml"))
        Assert.Equal("AMPSfx - Night", main.Text)
    End Sub

    <Fact>
    Public Sub CustomiseDisplaySavesStyleFontsAndLogo()
        Dim sLogo As String = sRoot & "logo.png"
        Using logo As New Bitmap(40, 20)
            logo.Save(sLogo, Imaging.ImageFormat.Png)
        End Using

        Answer(Sub() main.mnuCustDisplay.PerformClick(),
               Sub(f)
                   Dim display As frmCustDisplay = CType(f, frmCustDisplay)
                   ' The test switches to tab 1 for the style and fonts and to tab 3 for the logo.
                   display.uTabConfig.SelectedIndex = 1
                   display.rbStyle5.PerformClick()
                   display.numFont3.Value = 12
                   display.chkBold4.Checked = True
                   display.uTabConfig.SelectedIndex = 3
                   Answer(Sub() display.btnBrowse.PerformClick(), Sub(d) ChooseFile(d, sLogo))
                   display.btnClose.PerformClick()
               End Sub)

        Assert.Equal("5|12|True|" & sLogo, String.Join("|", iniAmpsFx.GetSetting("Display/CatStyle", ""), iniAmpsFx.GetSetting("Fonts/ButtonSize", ""),
                                                    iniAmpsFx.GetSetting("Fonts/CommentBold", ""), iniAmpsFx.GetSetting("Display/ScreenLogo", "")))
        Assert.Equal(StyleButtons(5), main.Bank0.ButtonStyle)
        Assert.Equal(StyleButtons(5), main.Button9.ButtonStyle)
        Assert.Equal("12|True|{Width=40, Height=20}|270", main.Section0.Font.Size & "|" & main.lblComments0.Font.Bold & "|" & main.panelDJLogo.BackgroundImage.Size.ToString() & "|" & main.SplitContainer1.Height)

        ' A file picked that is no image leaves the logo as it was.
        File.WriteAllText(sRoot & "notes.txt", "not an image")
        Answer(Sub() main.mnuCustDisplay.PerformClick(),
               Sub(f)
                   Dim display As frmCustDisplay = CType(f, frmCustDisplay)
                   display.uTabConfig.SelectedIndex = 3
                   ' The non-image file brings a message box after the file dialog closes, and the
                   ' second step answers it with OK.
                   Answer(Sub() display.btnBrowse.PerformClick(), Sub(d) ChooseFile(d, sRoot & "notes.txt"), Sub(m) Click(m, "OK"))
                   display.btnClose.PerformClick()
               End Sub)

        Assert.Equal(sLogo, iniAmpsFx.GetSetting("Display/ScreenLogo", ""))
    End Sub

    <Fact>
    Public Sub CustomiseDisplayClosedUnchangedKeepsTheMainWindowsStyleAndCommentFont()
        Answer(Sub() main.mnuCustDisplay.PerformClick(), Sub(f) CType(f, frmCustDisplay).btnClose.PerformClick())

        ' Closing without changes is expected to keep style 8 and the 9-point comment font.
        Assert.Equal(StyleButtons(8), main.Bank0.ButtonStyle)
        Assert.Equal(9.0F, main.lblComments0.Font.Size)
    End Sub

    <Fact>
    Public Sub AudioOutputSavesDeviceAndModeAndRestartsTheEngine()
        main.ProcessFileAdd(3, Wav("Applause", 2))
        main.RequestPlay("003")
        Dim sDevices As String = ""

        Answer(Sub() main.mnuCustAudio.PerformClick(),
               Sub(f)
                   Dim audio As frmCustAudio = CType(f, frmCustAudio)
                   sDevices = String.Join("|", audio.cmbAudioDevice.Items.Cast(Of Object))
                   Raise(audio.pbStereo, "OnClick", EventArgs.Empty)
                   audio.cmdOK.PerformClick()
               End Sub)

        Assert.Equal("0 - Silent output (stand-in, no sound)", sDevices)
        Assert.Equal("0|Stereo", iniAmpsFx.GetSetting("Options/AudioDevice", "") & "|" & iniAmpsFx.GetSetting("Options/AudioMode", ""))
        ' Changing the output stops the playing sound first, and slot 3 still plays afterwards.
        Assert.Equal("Output Stereo (Silent output (stand-in, no sound))|Stop Applause", History(0) & "|" & History(1))
        Assert.False(main.iGridFX.Rows(3).Visible)
        main.RequestPlay("003")
        Assert.True(main.iGridFX.Rows(3).Visible)
    End Sub

    <Fact>
    Public Sub AdvancedOptionsSaveTheExitPromptAndTheLibraryToLoad()
        Dim sLibrary As String = sRoot & "Show.xml"
        File.WriteAllText(sLibrary, "<AMPS_FX_Library/>")

        Answer(Sub() main.mnuCustAdvanced.PerformClick(),
               Sub(f)
                   Dim advanced As frmCustAdvanced = CType(f, frmCustAdvanced)
                   advanced.chkPromptExit.Checked = False
                   Answer(Sub() advanced.btnBrowse.PerformClick(), Sub(d) ChooseFile(d, sLibrary))
                   advanced.cmdOK.PerformClick()
               End Sub)

        Assert.Equal("0|" & sLibrary, iniAmpsFx.GetSetting("Options/ExitPrompt", "") & "|" & iniAmpsFx.GetSetting("Options/Library", ""))
    End Sub

    <Fact>
    Public Sub WindowMenuTogglesAlwaysOnTopAndRightToLeft()
        main.mnuWindowTop.PerformClick()
        main.mnuWindowRTL.PerformClick()

        ' After one click each, the window is not top-most and runs right to left.
        Assert.Equal("False|False|Yes|True", String.Join("|", main.TopMost, main.mnuWindowTop.Checked, main.RightToLeft, main.mnuWindowRTL.Checked))
        ' In right-to-left mode, slot 9's name label moves to the far side of its panel and its
        ' end label to the left edge.
        Assert.Equal(main.pnlTrack0.Width - main.lblTrack0.Width, main.lblTrack9.Left)
        Assert.Equal(0, main.lblEnds9.Left)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramAndItsCredits()
        Dim sShown As String = ""

        Answer(Sub() main.mnuHelpAbout.PerformClick(),
               Sub(f)
                   Dim about As frmAbout = CType(f, frmAbout)
                   sShown = about.lblName.Text & "|" & about.txtAbout.Text
                   about.btnOK.PerformClick()
               End Sub)

        Assert.StartsWith("AMPSFX4|", sShown)
        Assert.Contains("AlteNor Media Player System", sShown)
    End Sub
End Class
