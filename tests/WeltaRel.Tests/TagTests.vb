' Covers the jobs on a track's tags and details: the analyzer, editing tags in the side panel, the
' details windows, and bulk copy, tag and move. Each test writes tracks with Library.Mp3 or
' WriteWav, scans them, selects grid rows and drives menu items, answering dialogs through Answer.
' Results are checked in the grid, on disk through TagLib, in the registry and in the user
' settings. Run("DoRestartWorld") reloads the library, so the grid checks see what was stored
' rather than what an edit left on screen.
Imports System.IO
Imports WeltaRel

''' <summary>
''' The jobs on a track's tags and details, on tracks the test writes, from the library window
''' behind the licence gate.
''' </summary>
Public Class TagTests
    Implements IDisposable

    ''' <summary>
    ''' A new instance per test gives each test its own Library, disposed after it.
    ''' </summary>
    Private ReadOnly library As New Library

    Public Sub Dispose() Implements IDisposable.Dispose
        library.Dispose()
    End Sub

    ''' <summary>
    ''' OfType also matches frmFI_mp3, so this returns the newest details window of either kind, the
    ''' one the last btnDetails click opened.
    ''' </summary>
    Private Function Details() As frmFI_any
        Return Application.OpenForms.OfType(Of frmFI_any)().Last()
    End Function

    ''' <summary>
    ''' Builds "name=value" pairs from each item and its first subitem, joined with "; ", e.g.
    ''' "Format=MP3; Length=0:02".
    ''' </summary>
    Private Function Info(ByVal f As frmFI_any) As String
        Return String.Join("; ", f.lvInfo.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text))
    End Function

    <Fact>
    Public Sub TheAnalyzerReadsTheTagsFormatAndLengthOfTheTracksIntoTheLibrary()
        ' Mp3 returns the written file's path, so its modification time can be changed below.
        Dim files As String() = {library.Mp3("a.mp3", 70, "Intro", "Ann"), library.Mp3("b.mp3", 100)}
        ' A track never read is read unless its file was changed in this very second.
        For Each sFile As String In files
            File.SetLastWriteTime(sFile, Now.AddDays(-1))
        Next
        library.Scan()

        ' The analyzer's dialog is confirmed with OK; the scan runs on the tracks it finds unread.
        Using New Answer(Library.Dialog(Of frmTrackAnalyze)(Sub(f) f.cmdOK.PerformClick()))
            library.main.mnuToolsTagScan.PerformClick()
        End Using

        ' The library as the analyzer has stored it in the database (it leaves the rows as they
        ' are), loaded again.
        Dim rows As String() = library.main.iGridLibrary.Rows.Cast(Of TenTec.Windows.iGridLib.iGRow).Select(
            Function(r) String.Join("|", {"FileName", "tag_Type", "tag_Title", "tag_Artist", "FileFormat", "Bitrate", "Channels", "FileLength"}.Select(Function(c) r.Cells(c).Text))).ToArray()
        ' b.mp3 was written without a tag, so its type reads None and title and artist stay empty,
        ' while format, rate and channels are still read from the audio.
        Assert.Equal({"a.mp3|id3v2.3|Intro|Ann|MP3|32|1|0:02", "b.mp3|None|||MP3|32|1|0:03"}, rows)
    End Sub

    <Fact>
    Public Sub AnArtistAndCommentEditedInTheSidePanelAreWrittenToEverySelectedMp3AfterAsking()
        library.Mp3("a.mp3", 10, "Intro", "Ann")
        library.Mp3("b.mp3", 10)
        library.Mp3("c.mp3", 10)
        library.Scan()
        Dim grid As TenTec.Windows.iGridLib.iGrid = library.main.iGridLibrary
        ' With the first row already selected, this gives a and b as the selection; c must stay
        ' untouched.
        grid.Rows(1).Selected = True

        ' One Yes per edited box: moving focus away from each box writes the change and asks once.
        Using asked As New Answer("Yes", "Yes")
            For Each box As TextBox In {library.main.txtTagArtist, library.main.txtTagComment}
                box.Select()
                box.Text = "Bob"
                ' Leaving the box for the grid is what triggers the write, so each field is
                ' confirmed in turn.
                grid.Select()
            Next
            Assert.Equal({"Confirm update", "Confirm update"}, asked.Seen)
        End Using
        For Each sFile As String In {"a.mp3", "b.mp3"}
            Dim t As TagLib.Tag = TagLib.File.Create(Path.Combine(library.sFolder, sFile)).Tag
            Assert.Equal("Bob Bob", t.FirstPerformer & " " & t.Comment)
        Next
        Assert.Null(TagLib.File.Create(Path.Combine(library.sFolder, "c.mp3")).Tag.FirstPerformer)
        ' Each file is read again into its row and the database.
        Run("DoRestartWorld")
        ' The reload shows a's title kept next to the new artist and comment, and c still empty.
        Assert.Equal({"Intro|Bob|Bob", "|Bob|Bob", "||"}, grid.Rows.Cast(Of TenTec.Windows.iGridLib.iGRow).Select(Function(r) r.Cells("tag_Title").Text & "|" & r.Cells("tag_Artist").Text & "|" & r.Cells("tag_Comment").Text))
    End Sub

    <Fact>
    Public Sub DetailsShowAnMp3sTagsAndRemoveItsTagAfterAskingOrAnotherFilesFormat()
        Dim sWav As String = Path.Combine(library.sFolder, "b.wav")
        WriteWav(sWav, 20)
        library.Mp3("a.mp3", 70, "Intro", "Ann")
        library.Scan()

        ' The current row is a.mp3, which comes before b.wav in the grid, so the MP3 details
        ' window opens.
        library.main.btnDetails.PerformClick()
        Dim fMp3 As frmFI_any = Details()
        Assert.IsType(Of frmFI_mp3)(fMp3)
        Assert.Contains("Format=MP3; Length=0:02; Bit rate=32 kbps; Channels=1; Tag=id3v2.3; Title=Intro; Artist=Ann;", Info(fMp3))

        ' Removing the id3v2 tag asks first; "Don't ask me this question again" turns the option off.
        Using New Answer(Library.Dialog(Of frmConfirm2)(Sub(f)
                                                           ' Ticking the box before Yes also stores the answer
                                                           ' as "don't ask again".
                                                           f.chkHideDialog.Checked = True
                                                           Answer.Click(f, "Yes")
                                                       End Sub))
            CType(fMp3, frmFI_mp3).cmdRemoveV2.PerformClick()
        End Using
        Assert.EndsWith("Tag=None", Info(fMp3))
        ' The default of "1" makes a missing value fail, so only a stored "0" passes.
        Assert.Equal("0", fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "id3v2Prompt", "1"))
        ' TagTypesOnDisk reads the file again, showing the tag was removed from disk and not just
        ' from the window.
        Assert.Equal(TagLib.TagTypes.None, TagLib.File.Create(Path.Combine(library.sFolder, "a.mp3")).TagTypesOnDisk)

        ' Moving to b.wav opens the generic details window, titled with the file name.
        library.main.iGridLibrary.CurRow = library.main.iGridLibrary.Rows(1)
        library.main.btnDetails.PerformClick()
        Dim fAny As frmFI_any = Details()
        Assert.IsType(Of frmFI_any)(fAny)
        Assert.Equal("b.wav", fAny.Text)
        Assert.Contains("Format=WAV; Length=0:02", Info(fAny))
    End Sub

    <Fact>
    Public Sub BulkCopiesTheSelectedTracksToAFolderAfterItsHelp()
        For Each sName As String In {"a.mp3", "b.mp3", "c.mp3"}
            library.Mp3(sName, 10)
        Next
        library.Scan()
        ' Together with the row selected after Scan, this copies a and b but not c.
        library.main.iGridLibrary.Rows(1).Selected = True
        Dim sTarget As String = IO.Directory.CreateDirectory(Path.Combine(library.sFolder, "copies")).FullName
        Dim results As New List(Of String)
        Dim bMainHidden As Boolean
        ' Copy is the operation frmBulk2 offers first.
        Using New Answer(Library.Dialog(Of frmBulkHelp)(Sub(f)
                                                           f.chkHide.Checked = True
                                                           f.cmdClose.PerformClick()
                                                       End Sub),
                         Library.Dialog(Of frmBulkFile)(Sub(f)
                                                           ' Read inside the callback, while the bulk window is
                                                           ' open, to prove the main window is hidden
                                                           ' meanwhile.
                                                           bMainHidden = Not library.main.Visible
                                                           f.txtTarget.Text = sTarget
                                                           f.cmdFiles.PerformClick()
                                                           ' cmdFiles leaves the progress window open; its rows
                                                           ' are read before it is closed.
                                                           Dim progress As frmBulk3 = Application.OpenForms.OfType(Of frmBulk3).Single()
                                                           For Each r As TenTec.Windows.iGridLib.iGRow In progress.iGridTracks.Rows
                                                               results.Add(r.Cells("Status").Text & " " & Path.GetFileName(r.Cells("Target").Text))
                                                           Next
                                                           progress.cmdClose.PerformClick()
                                                           f.cmdClose.PerformClick()
                                                       End Sub),
                         "OK")
            library.main.mnuToolsBulk.PerformClick()
        End Using
        ' The setting is read, then reset, because the default settings object is shared and later
        ' tests expect the help to show.
        Dim bHideHelp As Boolean = WeltaRel.My.MySettings.Default.bHideBulkHelp
        WeltaRel.My.MySettings.Default.bHideBulkHelp = False

        Assert.True(bMainHidden)
        Assert.True(library.main.Visible)
        Assert.True(bHideHelp)
        Assert.False(bBulkHelpBusy)
        Assert.Equal({"Copied a.mp3", "Copied b.mp3"}, results)
        ' Sorted because the order GetFiles returns is not fixed.
        Assert.Equal({"a.mp3", "b.mp3"}, IO.Directory.GetFiles(sTarget).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub BulkSetsATagOnTheSelectedTracksAndMovesThemLinkingTheLibraryToTheirNewFolder()
        Dim sAlbum As String = IO.Directory.CreateDirectory(Path.Combine(library.sFolder, "album")).FullName
        Dim sTarget As String = IO.Directory.CreateDirectory(Path.Combine(library.sFolder, "moved")).FullName
        ' The tracks sit in a subfolder so the move can empty it and the library must follow them
        ' to a new path.
        library.Mp3("album/a.mp3", 10, "Intro")
        library.Mp3("album/b.mp3", 10)
        library.Scan()
        library.main.iGridLibrary.Rows(1).Selected = True
        ' With the help hidden beforehand, no help window takes an answer.
        WeltaRel.My.MySettings.Default.bHideBulkHelp = True
        Using asked As New Answer(Library.Dialog(Of frmBulkFile)(Sub(f)
                                                                    ' The genre is applied before the files are moved,
                                                                    ' so the moved files must carry it.
                                                                    f.cmbField.Text = "Genre"
                                                                    f.txtValue.Text = "Rock"
                                                                    f.cmdApply.PerformClick()
                                                                    f.txtTarget.Text = sTarget
                                                                    f.cmdFiles.PerformClick()
                                                                    Application.OpenForms.OfType(Of frmBulk3).Single().cmdClose.PerformClick()
                                                                    f.cmdClose.PerformClick()
                                                                End Sub),
                                  Library.Dialog(Of frmBulk2)(Sub(f)
                                                                 f.rbMove.Checked = True
                                                                 f.cmdOK.PerformClick()
                                                             End Sub),
                                  "Yes")
            library.main.mnuToolsBulk.PerformClick()
            ' Reset inside the Using, before the assert, so a failing check cannot leave the help
            ' hidden for other tests.
            WeltaRel.My.MySettings.Default.bHideBulkHelp = False
            ' The last message seen is the move warning, which the final "Yes" answered.
            Assert.Equal("You are about to MOVE tracks.", asked.Seen.Last())
        End Using

        Assert.Equal({"a.mp3", "b.mp3"}, IO.Directory.GetFiles(sTarget).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s))
        ' The folder the move left empty is removed, as "Recycle Empty Folders" asks.
        Assert.False(IO.Directory.Exists(sAlbum))
        Run("DoRestartWorld")
        ' After the reload every row points at the target folder and keeps its old title next to
        ' the new genre.
        Assert.Equal({sTarget & "|a.mp3|Intro|Rock", sTarget & "|b.mp3||Rock"}, library.main.iGridLibrary.Rows.Cast(Of TenTec.Windows.iGridLib.iGRow).Select(
            Function(r) String.Join("|", {"FilePath", "FileName", "tag_Title", "tag_Genre"}.Select(Function(c) r.Cells(c).Text))))
    End Sub
End Class
