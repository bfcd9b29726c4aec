' Runs the sound-effect board: it plays, loops and stops tracks through the AxABAX1 player, loads
' dropped files into track slots, saves and loads the library as XML, and updates the on-screen
' track buttons and timers. Every track lives in a row of iGridFX whose index is bank*100 +
' section*10 + track, and the grid's cells are the state that all handlers read and write.
' LiveSounds maps a playing sound number, as a string, to its grid row. PlayDone and
' PlayTimeRemaining look rows up through it, and CleanUpDisplay removes an entry once its sound
' ends or is stopped. Changes to the grid set bDirtyLibrary; DoSaveFile and DoLoadLibrary clear
' it, and DoShutDownRequest checks it before exit.
Imports SharpLibrary2015
Imports System.Xml
Imports TenTec.Windows.iGridLib

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Private Subs and Functions"

    ''' <summary>
    ''' Restarts a looping track after its previous play ended. PlayDone calls it with the row id
    ''' and the sound number that just finished. Volume, speed and pitch are read from the row
    ''' again, so edits made while a track loops take effect on the next pass.
    ''' </summary>
    Private Sub RequestLoop(ByVal sID As String, ByVal oldkey As String)

        Dim iID As Integer
        Dim iSound As Integer
        Dim iVolume As Integer
        Dim iSpeed As Integer
        Dim iPitch As Integer
        ' Val turns the row id text into the grid row, e.g. "147" gives row 147 (bank 1, section
        ' 4, track 7).
        iID = Val(sID)
        iSound = 0
        Dim sInName As String = iGridFX.Cells(iID, "Name").Text & "" ' only in datagrid
        Dim sInPath As String = iGridFX.Cells(iID, "FullPath").Text & ""

        iVolume = iGridFX.Cells(iID, "Volume").Value
        iSpeed = iGridFX.Cells(iID, "Speed").Value
        iPitch = iGridFX.Cells(iID, "Pitch").Value

        ' PlayFile returns the player's sound number. A value of 0 or less is treated as a failed
        ' start, and the row then keeps its old SoundNumb.
        iSound = PlayFile(sInPath, iVolume, iPitch, iSpeed)

        If iSound > 0 Then
            iGridFX.Cells(iID, "SoundNumb").Value = iSound
            Dim newkey As String = CStr(iSound)
            ' The finished sound's key is swapped for the new one, with the row id stored under
            ' the new sound number. Later PlayDone and PlayTimeRemaining events for the new sound
            ' then find the same row. Because the old key is gone, the Contains check in PlayDone
            ' after this call skips CleanUpDisplay, and the row stays live.
            LiveSounds.Remove(oldkey)
            LiveSounds.Add(sID, newkey)
        End If

    End Sub

    ''' <summary>
    ''' Starts a file on the player and returns its sound number. The audio mode decides how the
    ''' volume is spread: stereo and mono pass it to both volume arguments, while each split mode
    ''' sends 0 to one side. CShort throws if volume, pitch or speed fall outside -32768 to 32767.
    ''' Any other mode returns 0, which RequestLoop reads as not started.
    ''' </summary>
    Private Function PlayFile(ByVal myPath As String, ByVal volume As Integer, ByVal pitch As Integer, ByVal speed As Integer) As Integer

        'called by buttons
        Dim myretval As Integer
        Select Case myAudioMode
            Case AudioMode.Stereo ' stereo
                myretval = AxABAX1.Play(GetSafePath(myPath), CShort(volume), CShort(volume), CShort(pitch), CShort(speed), "")
                Return myretval
            Case AudioMode.Mono ' mono
                myretval = AxABAX1.Play(GetSafePath(myPath), CShort(volume), CShort(volume), CShort(pitch), CShort(speed), "")
                Return myretval
            Case AudioMode.MonoSplitLeft ' mono split hard left
                myretval = AxABAX1.Play(GetSafePath(myPath), CShort(volume), CShort(0), CShort(pitch), CShort(speed), "")
                Return myretval
            Case AudioMode.MonoSplitRight ' mono hard split right
                myretval = AxABAX1.Play(GetSafePath(myPath), CShort(0), CShort(volume), CShort(pitch), CShort(speed), "")
                Return myretval
            Case Else
                ' shut the compiler up
                Return myretval

        End Select

    End Function

    ''' <summary>
    ''' Stops a sound by its number. The display row is cleared first, while LiveSounds still maps
    ''' the number to a row, and then the player discards the sound.
    ''' </summary>
    Private Sub KillSound(ByVal sound As Integer)

        Dim skey As String = CStr(sound)
        If LiveSounds.Contains(skey) Then
            CleanUpDisplay(skey)
        End If

        AxABAX1.Discard(CShort(sound))

    End Sub

    ''' <summary>
    ''' Stops the track at the given row id; ProcessFileAdd also calls it before a slot is reused. A
    ''' SoundNumb of 0 means nothing is playing there, so the call does nothing.
    ''' </summary>
    Public Sub RequestStop(ByVal sID As String)

        Dim iID As Integer
        iID = Val(sID)

        ' any fx to play?
        If iGridFX.Cells(iID, "SoundNumb").Value = 0 Then
            Exit Sub
        End If

        HistoryEvent("Stop " & iGridFX.Cells(iID, "Name").Text & "")

        ' SoundNumb is read as text because LiveSounds is keyed by the string form of the sound
        ' number.
        Dim sSoundNumb As String = iGridFX.Cells(iID, "SoundNumb").Value
        Dim iSoundNumb As Integer = CInt(sSoundNumb)

        KillSound(iSoundNumb)
        iGridFX.Cells(iID, "Status").Value = ""

        If LiveSounds.Contains(sSoundNumb) Then
            CleanUpDisplay(sSoundNumb)
        End If

        ' Clearing Status alone does not change the time label on screen; RefreshTrackTimers
        ' copies the blank Status into it.
        RefreshTrackTimers()

    End Sub

    ''' <summary>
    ''' Fires when the player finishes a sound, with the sound number in wParam. The row is found
    ''' through LiveSounds, and a looping row is restarted by RequestLoop before any cleanup. For a
    ''' loop, RequestLoop has already replaced the key, so the Contains check finds nothing; a
    ''' one-shot row is cleared.
    ''' </summary>
    Private Sub AxABAX1_PlayDone(sender As Object, e As AxABAXLib._DABAXEvents_PlayDoneEvent) Handles AxABAX1.PlayDone

        ' playdone returns the sound number
        ' this is what we come here to eat the sound up

        Dim skey As String = CStr(e.wParam)
        Dim id As Integer = LiveSounds(skey)

        If iGridFX.Cells(id, "Loop").Value = 1 Then
            RequestLoop(CStr(id), skey)
        End If

        If LiveSounds.Contains(skey) Then
            CleanUpDisplay(skey)
        End If

    End Sub

    ''' <summary>
    ''' Progress event from the player, with the sound number in wParam and the seconds left in
    ''' lParam. Events for sounds that are no longer in LiveSounds are ignored.
    ''' </summary>
    Private Sub AxABAX1_PlayTimeRemaining(sender As Object, e As AxABAXLib._DABAXEvents_PlayTimeRemainingEvent) Handles AxABAX1.PlayTimeRemaining

        ' define temp vars
        Dim iSecondsLeft As Integer
        Dim skey As String = CStr(e.wParam)
        If LiveSounds.Contains(skey) Then
            Dim id As Integer = LiveSounds(skey)

            ' handle loops
            If iGridFX.Cells(id, "Loop").Value = 1 Then

                ' For a loop the label counts up from LoopStart instead of down. For example,
                ' LoopStart 10:00:00 and now 10:01:30 give 90 seconds; CInt rounds fractional
                ' seconds.
                LoopStart = iGridFX.Cells(id, "LoopStart").Value
                LoopNow = Now
                LoopElapsed = LoopNow.Subtract(LoopStart)
                iSecondsLeft = CInt(LoopElapsed.TotalSeconds())
                iGridFX.Cells(id, "Status").Value = PlayTimeFormat(iSecondsLeft)

            Else
                iSecondsLeft = e.lParam
                iGridFX.Cells(id, "Status").Value = PlayTimeFormat(iSecondsLeft)

            End If

            ' Only the grid's Status cell changed above; this pushes it to the visible time labels
            ' of the current section.
            RefreshTrackTimers()

        End If

    End Sub

    ''' <summary>
    ''' Both grids send key presses to CatchKey, so the shortcuts work whichever grid has focus.
    ''' </summary>
    Private Sub iGridFX_KeyDown(sender As Object, e As KeyEventArgs) Handles iGridFX.KeyDown, iGridHistory.KeyDown

        CatchKey(e)

    End Sub

    Private Sub GridKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles iGridFX.KeyPress, iGridHistory.KeyPress

    End Sub

    ''' <summary>
    ''' Marks a track as no longer playing. The row id has to be read before the key is removed,
    ''' because the lookup needs the key. Resetting SoundNumb to 0 is what RequestStop and
    ''' RefreshTrackButtons test to see that a slot is idle. The refresh calls then redraw the
    ''' buttons and time labels of the current section.
    ''' </summary>
    Private Sub CleanUpDisplay(ByVal soundkey As String)

        Dim id As Integer
        id = LiveSounds.Item(soundkey)
        iGridFX.Rows(id).Visible = False
        LiveSounds.Remove(soundkey)

        iGridFX.Cells(id, "Status").Value = ""
        iGridFX.Cells(id, "SoundNumb").Value = 0

        RefreshTrackButtons()
        RefreshTrackTimers()

    End Sub

    ''' <summary>
    ''' Loads one file into the slot at a grid row; drops use this path. Only Name, Comment,
    ''' Graphic, path, Loop, the two lengths and Ready are set. Volume, Speed and Pitch keep
    ''' whatever the row held before.
    ''' </summary>
    Public Sub ProcessFileAdd(ByVal index As Integer, ByVal filename As String)

        ' process a single file add
        ' files dragged to panels use this code

        ' check if it's a decent file
        Dim length As Integer
        ' A negative length from the player marks a file it cannot read, and the slot is then left
        ' untouched.
        length = AxABAX1.GetFileLength(GetSafePath(filename))
        If length < 0 Then
            Exit Sub
        End If

        ' check if the slot was already in use
        If iGridFX.Cells(index, "SoundNumb").Value > 0 Then
            ' A slot that is still playing is stopped first, so its LiveSounds entry and display
            ' are cleared before the row is overwritten.
            RequestStop(CStr(index))
        End If

        Dim MyName As String = ParseName(filename)
        Dim MyComment As String = ""
        Dim MyGraphic As String = ""

        With iGridFX
            .Cells(index, "Name").Value = MyName
            .Cells(index, "Comment").Value = MyComment
            .Cells(index, "Graphic").Value = MyGraphic
            .Cells(index, "Fullpath").Value = filename
            .Cells(index, "Loop").Value = 0
            .Cells(index, "Length").Value = length
            .Cells(index, "VisualLength").Value = PlayTimeFormat(length)
            ' Ready = 1 is what DoSaveFile uses to decide which rows are written as tracks.
            .Cells(index, "Ready").Value = 1
        End With

        ' Marks the library as changed, so DoShutDownRequest offers to save it.
        bDirtyLibrary = True

    End Sub

    ''' <summary>
    ''' Handles drops onto any of the twenty track or comment labels of the visible section. The
    ''' label's Tag holds the track digit, and the row is built by joining bank, section and tag as
    ''' text, e.g. bank 1, section 4, tag 7 gives 147. Files go through DoProcessDrop, and the
    ''' tracks are reloaded even when nothing was dropped.
    ''' </summary>
    Private Sub Label_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles lblTrack0.DragDrop, lblTrack1.DragDrop, lblTrack2.DragDrop, lblTrack3.DragDrop, lblTrack4.DragDrop, lblTrack5.DragDrop,
                lblTrack6.DragDrop, lblTrack7.DragDrop, lblTrack8.DragDrop, lblTrack9.DragDrop,
                lblComments0.DragDrop, lblComments1.DragDrop, lblComments2.DragDrop, lblComments3.DragDrop, lblComments4.DragDrop, lblComments5.DragDrop,
                lblComments6.DragDrop, lblComments7.DragDrop, lblComments8.DragDrop, lblComments9.DragDrop

        ' if multiple files, add to consecutive tracks

        Dim currentlabel As Label = CType(sender, Label)
        Dim currentindex As Integer
        currentindex = Val(CStr(iCurrentBank & iCurrentSection) & currentlabel.Tag)

        If e.Data.GetDataPresent("FileDrop") Then

            ' get the path files into a string array
            Dim MyFiles() As String
            ' The True argument lets the data object convert to the file-drop format; the result
            ' is an array of full paths.
            MyFiles = CType(e.Data.GetData("FileDrop", True), String())
            DoProcessDrop(currentindex, MyFiles)

        End If

        LoadTracks(iCurrentBank, iCurrentSection)
        FocusGrid()

    End Sub

    ''' <summary>
    ''' Shows the copy cursor only for file drops, so other dragged data cannot be dropped on the
    ''' labels.
    ''' </summary>
    Private Sub Label_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles lblTrack0.DragOver, lblTrack1.DragOver, lblTrack2.DragOver, lblTrack3.DragOver, lblTrack4.DragOver, lblTrack5.DragOver,
                lblTrack6.DragOver, lblTrack7.DragOver, lblTrack8.DragOver, lblTrack9.DragOver,
                lblComments0.DragOver, lblComments1.DragOver, lblComments2.DragOver, lblComments3.DragOver, lblComments4.DragOver, lblComments5.DragOver,
                lblComments6.DragOver, lblComments7.DragOver, lblComments8.DragOver, lblComments9.DragOver

        ' this handles files
        If e.Data.GetDataPresent("FileDrop") Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Writes the whole grid to XML under AMPS_FX_Library, as ten banks of ten sections, each
    ''' holding only rows marked Ready. Bank names come from the first row of each bank (bank*100).
    ''' Section names come from the first row of each section, which is where DoLoadLibrary puts
    ''' them back.
    ''' </summary>
    Private Sub DoSaveFile(ByVal filename As String)

        Me.Cursor = Cursors.WaitCursor

        Dim xmlLibrary As New XmlDocument

        Dim parentelem As XmlElement
        parentelem = xmlLibrary.CreateElement("AMPS_FX_Library")
        xmlLibrary.AppendChild(parentelem)

        Const iMAXBANKS As Integer = 9
        Const iMAXSECTIONS As Integer = 9
        Const iMAXTRACKS As Integer = 9

        Dim bankelem As XmlElement
        Dim secelem As XmlElement
        Dim trackelem As XmlElement

        For ibank As Integer = 0 To iMAXBANKS
            bankelem = xmlLibrary.CreateElement("Bank")

            bankelem.SetAttribute("Name", iGridFX.Cells(ibank * 100, "Bank").Value)

            For isection As Integer = 0 To iMAXSECTIONS
                secelem = xmlLibrary.CreateElement("Section")

                secelem.SetAttribute("Name", iGridFX.Cells(ibank * 100 + isection * 10, "Section").Value)

                For itrack As Integer = 0 To iMAXTRACKS
                    ' The row index is bank*100 + section*10 + track, e.g. bank 2, section 3,
                    ' track 4 is row 234.
                    Dim trackRow As iGRow = iGridFX.Rows(ibank * 100 + isection * 10 + itrack)

                    If trackRow.Cells("Ready").Value = 1 Then

                        trackelem = xmlLibrary.CreateElement("Track")
                        ' Number keeps the track's slot, because empty slots are skipped and
                        ' position alone could not restore it.
                        trackelem.SetAttribute("Number", itrack)
                        trackelem.SetAttribute("Name", trackRow.Cells("Name").Value)
                        trackelem.SetAttribute("Graphic", trackRow.Cells("Graphic").Value)
                        trackelem.SetAttribute("Fullpath", trackRow.Cells("Fullpath").Value)
                        trackelem.SetAttribute("Loop", trackRow.Cells("Loop").Value)
                        trackelem.SetAttribute("Length", trackRow.Cells("Length").Value)
                        trackelem.SetAttribute("Volume", trackRow.Cells("Volume").Value)
                        trackelem.SetAttribute("Speed", trackRow.Cells("Speed").Value)
                        trackelem.SetAttribute("Pitch", trackRow.Cells("Pitch").Value)
                        Dim commentelm As XmlNode
                        ' The comment is stored as the element's text, so DoLoadLibrary can read
                        ' it back through InnerText.
                        commentelm = xmlLibrary.CreateTextNode(trackRow.Cells("Comment").Value)
                        trackelem.AppendChild(commentelm)

                        secelem.AppendChild(trackelem)

                    End If
                Next

                ' Every bank and section is written, empty or not: DoLoadLibrary places them by
                ' their order in the file, so one left out would move those after it.
                bankelem.AppendChild(secelem)

            Next

            parentelem.AppendChild(bankelem)

        Next

        ' everything went well, save the file
        xmlLibrary.Save(filename)
        ' State is updated only after Save returns, so a failed write leaves the library still
        ' marked as changed.
        bDirtyLibrary = False
        sMyFileName = filename
        sMyShortName = ParseName(sMyFileName)

        DoRefreshCaption()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Windows shutdown, exit calls and Task Manager go straight to DoShutDown. A user close goes
    ''' through DoShutDownRequest for the save and quit prompts. Cancel is set for every close
    ''' reason, so the form's own close never goes ahead from here, and any exit is left to
    ''' DoShutDown.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If e.CloseReason = CloseReason.WindowsShutDown Then DoShutDown()
        If e.CloseReason = CloseReason.ApplicationExitCall Then DoShutDown()
        If e.CloseReason = CloseReason.TaskManagerClosing Then DoShutDown()

        If e.CloseReason = CloseReason.UserClosing Then DoShutDownRequest()
        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Offers to save unsaved changes and, if the ExitPrompt option is on, asks the user to confirm
    ''' quitting before it calls DoShutDown. Cancel at the save prompt stops the exit; No skips
    ''' saving and carries on.
    ''' </summary>
    Private Sub DoShutDownRequest()

        ' this handles checks that need to be made during a response treated as a shutdown request

        Dim result As MsgBoxResult
        Dim promptExit As Boolean = True

        If bDirtyLibrary Then
            If sMyShortName = "" Then
                result = MsgBox("Save this sound library?", MsgBoxStyle.YesNoCancel, "New library")
            Else
                result = MsgBox("Save changes to " & sMyShortName, MsgBoxStyle.YesNoCancel, "Save " & sMyShortName)
            End If

            If result = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            If result = MsgBoxResult.Yes Then
                PromptSaveFile()
            End If
        End If

        ' do a check for exitprompt
        promptExit = iniAmpsFx.GetSetting("Options/ExitPrompt", "1")
        If promptExit Then
            ' DefaultButton2 makes No the default button, so pressing Enter does not quit.
            result = MsgBox("Quit program?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Exit AMPSfx")
            If result = MsgBoxResult.Cancel Or result = MsgBoxResult.No Then
                FocusGrid() ' don't focus on warning buttons etc
                Exit Sub
            End If
        End If
        DoShutDown()

    End Sub

    Private Sub mnuFileLoadLibrary_Click(sender As Object, e As EventArgs) Handles mnuFileLoadLibrary.Click

        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.InitialDirectory = MapPath(sBasePath & "xml\")
        OpenFileDialog1.Filter = "XML files (*.xml)|*.xml"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DoLoadLibrary(OpenFileDialog1.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Reads a library file back into the grid. The file is parsed before ResetGrid, so a file that
    ''' will not parse leaves the current grid as it was. Banks and sections are numbered by their
    ''' order in the file, and tracks by their Number attribute. Any error is shown in a message
    ''' box; an error raised after ResetGrid leaves only the rows filled so far.
    ''' </summary>
    Private Sub DoLoadLibrary(ByVal SourceFile As String)

        Try

            Dim xmlLibrary As XmlDocument = New XmlDocument()
            ' With no resolver, external DTDs and entities that the file refers to are not
            ' fetched.
            xmlLibrary.XmlResolver = Nothing
            xmlLibrary.Load(SourceFile)
            ResetGrid()

            Dim loop_fl As Boolean
            Dim soundlen As Integer

            Dim nodeperent As XmlElement
            Dim nodeBank As XmlElement
            Dim nodeSect As XmlElement

            Dim ibank As Integer = 0
            For Each nodeperent In xmlLibrary.DocumentElement.SelectNodes("/*/Bank")
                iGridFX.Cells(ibank * 100, "Bank").Value = nodeperent.GetAttribute("Name")

                Dim isect As Integer = 0
                For Each nodeBank In nodeperent.SelectNodes("Section")

                    iGridFX.Cells(ibank * 100 + isect * 10, "Section").Value = nodeBank.GetAttribute("Name")

                    For Each nodeSect In nodeBank.SelectNodes("Track")

                        ' The row is bank*100 + section*10 + Number, the reverse of how DoSaveFile
                        ' picked the rows.
                        With iGridFX.Rows(ibank * 100 + isect * 10 + Integer.Parse(nodeSect.GetAttribute("Number")))

                            .Cells("Bank").Value = nodeperent.GetAttribute("Name")
                            .Cells("Section").Value = nodeBank.GetAttribute("Name")

                            .Cells("Name").Value = nodeSect.GetAttribute("Name")
                            .Cells("Graphic").Value = nodeSect.GetAttribute("Graphic")
                            .Cells("Fullpath").Value = nodeSect.GetAttribute("Fullpath")

                            ' CBool accepts a saved "0" or "1" as well as "True" or "False".
                            ' Looping rows show LOOP in place of a length.
                            loop_fl = CBool(nodeSect.GetAttribute("Loop"))
                            If loop_fl Then
                                .Cells("Loop").Value = "1"
                            Else
                                .Cells("Loop").Value = "0"
                            End If

                            soundlen = CInt(nodeSect.GetAttribute("Length"))
                            .Cells("Length").Value = soundlen
                            If loop_fl Then
                                .Cells("VisualLength").Value = "LOOP"
                            Else
                                .Cells("VisualLength").Value = PlayTimeFormat(soundlen)
                            End If

                            .Cells("Volume").Value = nodeSect.GetAttribute("Volume")
                            .Cells("Speed").Value = nodeSect.GetAttribute("Speed")
                            .Cells("Pitch").Value = nodeSect.GetAttribute("Pitch")
                            .Cells("Comment").Value = nodeSect.InnerText
                            .Cells("Ready").Value = 1

                        End With

                    Next nodeSect
                    isect += 1

                Next nodeBank
                ibank += 1
            Next nodeperent

            ' force the interface to display what's new
            SetBank()
            SetSection()
            LoadTracks(iCurrentBank, iCurrentSection)

            ' copy the file to our filename info
            sMyFileName = SourceFile
            sMyShortName = ParseName(sMyFileName)

            ' A freshly loaded library counts as unchanged until it is edited.
            bDirtyLibrary = False
            HistoryEvent("Load " & sMyShortName)

            DoRefreshCaption()

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error")

        End Try

    End Sub
    ''' <summary>
    ''' Opens the track editor for the label's Tag, which is the track digit 0-9 within the current
    ''' section.
    ''' </summary>
    Private Sub lblTrack_DoubleClick(sender As Object, e As EventArgs) Handles _
        lblTrack0.DoubleClick, lblTrack1.DoubleClick, lblTrack2.DoubleClick, lblTrack3.DoubleClick, lblTrack4.DoubleClick, lblTrack5.DoubleClick,
        lblTrack6.DoubleClick, lblTrack7.DoubleClick, lblTrack8.DoubleClick, lblTrack9.DoubleClick,
        lblComments0.DoubleClick, lblComments1.DoubleClick, lblComments2.DoubleClick, lblComments3.DoubleClick, lblComments4.DoubleClick, lblComments5.DoubleClick,
        lblComments6.DoubleClick, lblComments7.DoubleClick, lblComments8.DoubleClick, lblComments9.DoubleClick

        ' get my label from the .tag property in the sender
        Dim currentlabel As Label
        currentlabel = CType(sender, Label)

        DoStartEdit(currentlabel.Tag)

    End Sub

    Private Sub DoStartEdit(ByVal index As Integer)
        ' from edit track dialog called by double click, menus etc
        ' takes a value from 0 - 9 as passed by a single tag value

        If bAllowTrackEdit = False Then
            MsgBox("Editing is locked", MsgBoxStyle.OkOnly, "Edit Locked")
            Exit Sub
        End If

        ' get my index value
        Dim sID As String = CStr(iCurrentBank & iCurrentSection & index)
        ' Val turns the joined digits into the row, e.g. bank 0, section 2, track 5 gives "025"
        ' and row 25.
        Dim iID As Integer = Val(sID)

        Dim myform As New frmEditTrack

        With myform
            .TopMost = True
            .ThisTrack.iBank = iCurrentBank
            .ThisTrack.iSection = iCurrentSection
            .ThisTrack.iTrack = index
            .ThisTrack.Path = iGridFX.Cells(iID, "FullPath").Text & ""
            .ThisTrack.Name = iGridFX.Cells(iID, "Name").Text & ""
            .ThisTrack.Comment = iGridFX.Cells(iID, "Comment").Text & ""
            .ThisTrack.GraphicPath = iGridFX.Cells(iID, "Graphic").Text & ""
            If iGridFX.Cells(iID, "Loop").Value = 1 Then
                .ThisTrack.LoopPlay = True
            Else
                .ThisTrack.LoopPlay = False
            End If
            .ThisTrack.Length = iGridFX.Cells(iID, "Length").Value
        End With

        ' The library is marked as changed after the dialog closes, whichever button closed it.
        ' The tracks are then reloaded to show any edits.
        myform.ShowDialog()

        bDirtyLibrary = True

        myform.Dispose()

        Call LoadTracks(iCurrentBank, iCurrentSection)
        DoRefreshCaption()

    End Sub

    ''' <summary>
    ''' Sets each of the ten buttons of the current section to its warm image when the slot has a
    ''' sound number, and to cold otherwise. The row key is the joined digits of bank, section and
    ''' i, converted to Integer.
    ''' </summary>
    Private Sub RefreshTrackButtons()
        ' iterates the grid to get what's on or off
        Dim i As Integer
        Dim gridkey As Integer
        For i = 0 To 9
            gridkey = iCurrentBank & iCurrentSection & i
            If iGridFX.Cells(gridkey, "SoundNumb").Value > 0 Then
                CheckSetButton(i, "warm")
            Else
                CheckSetButton(i, "cold")
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Builds the image name from index and warmth, e.g. 3 and "warm" give "3_warm.png". The image
    ''' is assigned only when it differs, so a refresh does not reset an unchanged image. An index
    ''' outside 0-9 changes nothing.
    ''' </summary>
    Private Sub CheckSetButton(ByVal index As Integer, ByVal warmth As String)

        Dim icontrol As Integer = index
        Dim iWarm As String = warmth

        Dim mypic As String = CStr(icontrol) & "_" & iWarm & ".png"
        Select Case icontrol
            Case 0
                If Button0.Appearance.Image <> mypic Then
                    Button0.Appearance.Image = mypic
                End If
            Case 1
                If Button1.Appearance.Image <> mypic Then
                    Button1.Appearance.Image = mypic
                End If
            Case 2
                If Button2.Appearance.Image <> mypic Then
                    Button2.Appearance.Image = mypic
                End If
            Case 3
                If Button3.Appearance.Image <> mypic Then
                    Button3.Appearance.Image = mypic
                End If
            Case 4
                If Button4.Appearance.Image <> mypic Then
                    Button4.Appearance.Image = mypic
                End If
            Case 5
                If Button5.Appearance.Image <> mypic Then
                    Button5.Appearance.Image = mypic
                End If
            Case 6
                If Button6.Appearance.Image <> mypic Then
                    Button6.Appearance.Image = mypic
                End If
            Case 7
                If Button7.Appearance.Image <> mypic Then
                    Button7.Appearance.Image = mypic
                End If
            Case 8
                If Button8.Appearance.Image <> mypic Then
                    Button8.Appearance.Image = mypic
                End If
            Case 9
                If Button9.Appearance.Image <> mypic Then
                    Button9.Appearance.Image = mypic
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Copies each slot's Status text from the grid into the ten time labels of the current
    ''' section; a blank Status clears its label.
    ''' </summary>
    Private Sub RefreshTrackTimers()

        ' iterates the grid to get what's on or off
        Dim i As Integer
        Dim gridkey As Integer
        For i = 0 To 9
            gridkey = iCurrentBank & iCurrentSection & i
            DoDrawTime(i, iGridFX.Cells(gridkey, "Status").Text & "")
        Next i

    End Sub

    ''' <summary>
    ''' An index outside 0-9 matches no case, and no label changes.
    ''' </summary>
    Private Sub DoDrawTime(ByVal index As Integer, ByVal value As String)

        Dim icontrol As Integer = index
        Dim mytext As String = value
        Select Case icontrol
            Case 0
                lblTime0.Text = mytext
            Case 1
                lblTime1.Text = mytext
            Case 2
                lblTime2.Text = mytext
            Case 3
                lblTime3.Text = mytext
            Case 4
                lblTime4.Text = mytext
            Case 5
                lblTime5.Text = mytext
            Case 6
                lblTime6.Text = mytext
            Case 7
                lblTime7.Text = mytext
            Case 8
                lblTime8.Text = mytext
            Case 9
                lblTime9.Text = mytext
        End Select

    End Sub

    ''' <summary>
    ''' Returns focus to the grid after the splitter is dragged.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        FocusGrid()
    End Sub

    ''' <summary>
    ''' Loads dropped files into consecutive rows, starting at index; e.g. three files dropped on
    ''' row 147 fill 147, 148 and 149. A drop near the end of a section runs on into the next one,
    ''' so 149 is followed by 150, track 0 of the next section. The index stops at 999, so any
    ''' further files are each written into row 999 in turn. Nothing is loaded while track drag is
    ''' locked.
    ''' </summary>
    Private Sub DoProcessDrop(ByVal index As Integer, ByVal theFiles() As String)

        If bAllowTrackDrag = False Then
            MsgBox("File drag locked", MsgBoxStyle.OkOnly, "Edit Locked")
            Exit Sub
        End If

        ' this code used by panels and subroutine calls
        ' this limits processing of more than 1 file to consecutive slots after the 
        ' slot with the first file. If this block called from the track finder, only one file will be sent.

        For Each singleFile As String In theFiles
            ' Each dropped path is logged to the history before it is loaded.
            HistoryEvent(singleFile)

            ProcessFileAdd(index, singleFile)
            If index < 999 Then
                index += 1
            End If
        Next

        DoRefreshCaption()

    End Sub
    ''' <summary>
    ''' Drops onto the ten track panels work the same way as on the labels: the panel's Tag gives
    ''' the track digit, and DoProcessDrop loads the files from that row.
    ''' </summary>
    Private Sub Panel_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles pnlTrack0.DragDrop, pnlTrack1.DragDrop, pnlTrack2.DragDrop, pnlTrack3.DragDrop, pnlTrack4.DragDrop, pnlTrack5.DragDrop,
                pnlTrack6.DragDrop, pnlTrack7.DragDrop, pnlTrack8.DragDrop, pnlTrack9.DragDrop

        ' this handles files drag/drop, handles more than 1 file if consecutive.

        ' get the track number
        Dim currentPanel As Panel = CType(sender, Panel)
        Dim currentindex As Integer
        currentindex = Val(CStr(iCurrentBank) & CStr(iCurrentSection) & currentPanel.Tag)

        If e.Data.GetDataPresent("FileDrop") Then

            ' get the path files into a string array
            Dim MyFiles() As String
            MyFiles = CType(e.Data.GetData("FileDrop", True), String())
            DoProcessDrop(currentindex, MyFiles)

        End If

        LoadTracks(iCurrentBank, iCurrentSection)
        FocusGrid()

    End Sub

    Private Sub Panel_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles pnlTrack0.DragOver, pnlTrack1.DragOver, pnlTrack2.DragOver, pnlTrack3.DragOver, pnlTrack4.DragOver, pnlTrack5.DragOver,
                pnlTrack6.DragOver, pnlTrack7.DragOver, pnlTrack8.DragOver, pnlTrack9.DragOver

        ' this handles files
        If e.Data.GetDataPresent("FileDrop") Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub mnuCustDisplay_Click(sender As Object, e As EventArgs) Handles mnuCustDisplay.Click

        Dim myform As New frmCustDisplay
        myform.TopMost = True
        myform.ShowDialog()
        myform.Dispose()
        ' Applies the fonts and styles again after the display dialog closes, so its changes show
        ' at once.
        DoPrepareFonts()

    End Sub

    ''' <summary>
    ''' Reloads the logo, the fonts for buttons, titles and comments, and the button style from the
    ''' settings. CatStyle, 8 by default, goes through Val to pick an entry from StyleButtons.
    ''' </summary>
    Private Sub DoPrepareFonts()

        ' to be run after change in button display
        LoadDJLogo()
        ProcessButtonFont()
        ProcessTitleFont()
        ProcessCommentFont()

        ' set the current button style(color, gradient, etc)
        SetButtonStyles(StyleButtons(Val(iniAmpsFx.GetSetting("Display/CatStyle", "8"))))

    End Sub

    ''' <summary>
    ''' One Font, built from the ButtonName, ButtonSize and ButtonBold settings, is shared by all
    ''' ten bank and ten section buttons. Bold is the only style the settings can choose. If the
    ''' Font constructor throws, Tahoma 9 regular is used instead.
    ''' </summary>
    Private Sub ProcessButtonFont()
        Dim sFontName As String = iniAmpsFx.GetSetting("Fonts/ButtonName", "Tahoma")
        Dim iFontSize As Integer = iniAmpsFx.GetSetting("Fonts/ButtonSize", "9")
        Dim bFontBold As Boolean = iniAmpsFx.GetSetting("Fonts/ButtonBold", "False")

        Dim theFontStyle As FontStyle = FontStyle.Regular

        If bFontBold Then
            theFontStyle = FontStyle.Bold
        End If

        Dim ButtonFont As Font

        Try
            ButtonFont = New Font(sFontName, CSng(iFontSize), theFontStyle)
        Catch ex As Exception
            ButtonFont = New Font("Tahoma", CSng(9), FontStyle.Regular)
        End Try

        Bank0.Font = ButtonFont
        Bank1.Font = ButtonFont
        Bank2.Font = ButtonFont
        Bank3.Font = ButtonFont
        Bank4.Font = ButtonFont
        Bank5.Font = ButtonFont
        Bank6.Font = ButtonFont
        Bank7.Font = ButtonFont
        Bank8.Font = ButtonFont
        Bank9.Font = ButtonFont

        Section0.Font = ButtonFont
        Section1.Font = ButtonFont
        Section2.Font = ButtonFont
        Section3.Font = ButtonFont
        Section4.Font = ButtonFont
        Section5.Font = ButtonFont
        Section6.Font = ButtonFont
        Section7.Font = ButtonFont
        Section8.Font = ButtonFont
        Section9.Font = ButtonFont

    End Sub

#End Region

End Class
