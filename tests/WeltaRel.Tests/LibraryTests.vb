' Each test starts the program behind the gate with the helpers of Behind, works it through menus,
' buttons and Answer as a user would, and checks the grid, the status bar and the SQLite table
' MyMedia. The constructor clears any earlier start and writes a music folder of three WAV tracks,
' one of them in a Live subfolder, and a text file that is no track; Dispose clears the start
' again and deletes the folder. StartTagged adds tags for the tests that search or suggest by
' them.
Imports System.IO
Imports TenTec.Windows.iGridLib
Imports WeltaRel

''' <summary>
''' The track library's jobs on the SQLite engine, each through the program's own code, behind the
''' licence gate (see Behind): a music folder of small WAV files that the test writes is scanned
''' into a library made at the first start, under the test's home folder.
''' </summary>
Public Class LibraryTests
    Implements IDisposable

    ''' <summary>
    ''' A temporary folder unique to each test instance, outside the mapped home tree that
    ''' FirstStart deletes.
    ''' </summary>
    Private ReadOnly sMusic As String = Path.Combine(Path.GetTempPath(), "weltarel-music-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' Clears what an earlier test left, so this test's start makes a new library.
        FirstStart()
        Directory.CreateDirectory(Path.Combine(sMusic, "Live"))
        ' Two tenths give Intro 1600 data bytes, against 800 for the other tracks.
        WriteWav(Path.Combine(sMusic, "Intro.wav"), 2)
        WriteWav(Path.Combine(sMusic, "Thunder.WAV"))
        WriteWav(Path.Combine(sMusic, "Live", "Encore.wav"))
        ' Not a track: the scan counts only the three WAV files, "3 new files".
        File.WriteAllText(Path.Combine(sMusic, "notes.txt"), "not a track")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Drops the library and the mapped folders, so the next test's start is a first one.
        FirstStart()
        Directory.Delete(sMusic, True)
    End Sub

    Private Function Scan() As String
        Return Behind.Scan(sMusic)
    End Function

    ''' <summary>
    ''' Starts with the music folder scanned in and tags saved for its tracks as the track analyzer
    ''' saves them (Intro: The Beatles, Abbey Road, 1969; Thunder: AC/DC, Live, 1992).
    ''' </summary>
    Private Sub StartTagged()
        StartBehindGate()
        Scan()
        For Each row As iGRow In Window.iGridLibrary.Rows
            ' The title is the file name up to its first dot; Encore keeps empty tags, since the
            ' Select Case below sets none for it.
            Dim tag As New MediaFileTag With {.Tag = "id3v2.3", .Stamp = Now, .Title = row.Cells("FileName").Text.Split("."c)(0), .Artist = "", .Album = "",
                .Year = "", .Genre = "", .Track = "", .Comment = "", .BPM = "", .BitRate = "", .Channels = "", .Encoder = "", .FileFormat = ""}
            Select Case tag.Title
                Case "Intro" : tag.Artist = "The Beatles" : tag.Album = "Abbey Road" : tag.Year = "1969"
                Case "Thunder" : tag.Artist = "AC/DC" : tag.Album = "Live" : tag.Year = "1992"
            End Select
            ' Saved straight to the database under the row's ID, as the track analyzer saves them.
            dbSaveFileTag(CInt(row.Cells("ID").Value), tag)
        Next
        ' Runs after every save and before any search, because the tests that follow expect the
        ' searches and the suggestions to see the saved tags.
        Run("DoRestartWorld")
        Run("PrepareSearchCollection")
    End Sub

    Private Function TrackCount() As Long
        ' Counts the table itself, so it also covers tracks that the grid does not show.
        Return CLng(SharpLibrary.Data.PooledConnection.ExecuteScaler("select count(*) from MyMedia"))
    End Function

    <Fact>
    Public Sub TheStartMakesTheLibraryAndLoadsItsTracksIntoTheGrid()
        StartBehindGate()
        ' The first start makes the library file under the mapped data folder, with no tracks in
        ' it yet.
        Assert.True(File.Exists(MapPath("C:\AMPS\MediaManager\data2010\MyMedia.db3")))
        Assert.Equal("", VisibleTracks())
        Scan()
        ' Releases the pooled connections, closes the database and drops the default window, as an
        ' exit would, but keeps the folders that FirstStart would delete, so the second start
        ' finds the scanned library.
        SharpLibrary.Data.PooledConnection.ReleaseAll()
        SharpLibrary.Data.PooledConnection.CloseDatabase()
        WeltaRel.My.MyProject.Forms.frmMain = Nothing

        StartBehindGate()

        ' Loaded in file-name order; the first row, Encore, is selected, so its full path is shown
        ' below.
        Assert.Equal("Encore.wav,Intro.wav,Thunder.WAV", VisibleTracks())
        Assert.StartsWith("3 tracks total - 3 visible", Window.sbText.Text)
        Assert.Equal("MyMedia", Window.sbDatabaseType.Text)
        Assert.Equal(Path.Combine(sMusic, "Live", "Encore.wav"), Window.txtFileInfo.Text)
    End Sub

    <Fact>
    Public Sub TheSearchBoxesShowTheMatchingTracksAndTheResetShowsAll()
        StartTagged()

        ' Setting the text starts the search, and WaitForSearch lets the worker finish before the
        ' grid is read.
        Window.txtArtist.Text = "beatles"
        WaitForSearch()
        Assert.Equal("Intro.wav", VisibleTracks())
        Window.txtArtist.Text = ""
        Window.txtAnywhere.Text = "live"
        WaitForSearch()
        ' Encore's saved tags are empty, so its match for "live" comes from elsewhere in its
        ' record, such as its Live folder; Thunder matches by its album.
        Assert.Equal("Encore.wav,Thunder.WAV", VisibleTracks())
        ' The Anywhere box still holds "live", and a row must match both boxes, so only Thunder
        ' stays.
        Window.txtTitle.Text = "thun"
        WaitForSearch()
        Assert.Equal("Thunder.WAV", VisibleTracks())
        Assert.StartsWith("3 tracks total - 1 visible", Window.sbText.Text)

        ' The click handler is called directly, with the button as sender.
        Run("btnSearchReset_Click", Window.btnSearchReset, EventArgs.Empty)
        WaitForSearch()
        Assert.Equal("Encore.wav,Intro.wav,Thunder.WAV", VisibleTracks())
        Assert.Equal("", Window.txtAnywhere.Text & Window.txtTitle.Text)
    End Sub

    ''' <summary>
    ''' Answers Mono's file dialog: types the file's path and clicks sButton.
    ''' </summary>
    Private Shared Function FileDialog(ByVal sFile As String, ByVal sButton As String) As Func(Of Form, Boolean)
        ' Returns False until a window with a visible drop-down combo box comes up, so Answer
        ' keeps this reply queued until the file dialog is on top.
        Return Function(f As Form)
                   Dim box As ComboBox = FindBox(f)
                   If box Is Nothing Then Return False
                   box.Text = sFile
                   Return Answer.Click(f, sButton)
               End Function
    End Function

    Private Shared Function FindBox(ByVal c As Control) As ComboBox
        ' Depth first: the first visible combo box of DropDown style in the control tree is the
        ' file name box.
        For Each child As Control In c.Controls
            If TypeOf child Is ComboBox AndAlso child.Visible AndAlso CType(child, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then Return CType(child, ComboBox)
            Dim box As ComboBox = FindBox(child)
            If box IsNot Nothing Then Return box
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub AFilterRuleHidesTheOtherTracksAndIsSavedAndLoaded()
        StartTagged()
        Dim sFilters As String = Path.Combine(MapPath("C:\AMPS\MediaManager\filters"), "artist.xml")
        Dim addRule As Func(Of Form, Boolean) =
            Function(f As Form)
                If TypeOf f IsNot frmEditRx Then Return False
                Dim edit As frmEditRx = CType(f, frmEditRx)
                For Each row As iGRow In edit.iGrid.Rows
                    If row.Cells("FilterName").Text = "Artist" Then edit.iGrid.CurRow = row
                Next
                ' Contains is picked by its radio button, as a click on it would.
                edit.rbContains.PerformClick()
                edit.txtValue.Text = "ac/dc"
                ' Runs the form's Validating handlers, as leaving the value box would, before OK
                ' is clicked.
                edit.ValidateChildren()
                Return Answer.Click(f, "OK")
            End Function

        ' The replies go in this order: Add Filter in the filter dialog, the rule editor, Save,
        ' the file dialog, then Close; each one waits for its window to be the top modal one.
        Using New Answer("Add Filter", addRule, "Save", FileDialog(sFilters, "Save"), "Close")
            Window.btnFilterSet.PerformClick()
        End Using
        WaitForSearch()

        Assert.Equal("Thunder.WAV", VisibleTracks())
        Assert.Equal("FILTERED", Window.lblFilter.Text)
        Assert.Contains("ac/dc", File.ReadAllText(sFilters))

        Window.btnFilterClear.PerformClick()
        WaitForSearch()
        Assert.Equal("Encore.wav,Intro.wav,Thunder.WAV", VisibleTracks())
        Assert.Equal("No filter", Window.lblFilter.Text)

        ' Opens the saved file again from a cleared filter, so the rule must come back from the
        ' file alone.
        Using New Answer("Load", FileDialog(sFilters, "Open"), "Close")
            Window.btnFilterSet.PerformClick()
        End Using
        WaitForSearch()
        Assert.Equal("Thunder.WAV", VisibleTracks())
    End Sub

    <Fact>
    Public Sub TheScannerAddsNewTracksAndUpdatesKnownOnesOnce()
        StartBehindGate()
        Assert.Equal("3 new files", Scan())
        ' The rows run Encore, Intro, Thunder, so row index 2 is Thunder.
        Dim sThunderId As String = Window.iGridLibrary.Cells(2, "ID").Text

        ' Five tenths make a 44-byte header plus 800 × 5 = 4000 data bytes, so a size of 4044
        ' shows the update was read.
        WriteWav(Path.Combine(sMusic, "Intro.wav"), 5)
        ' A WAV file under a .MP3 name; the grid is expected to show its extension in lower case.
        WriteWav(Path.Combine(sMusic, "Live", "Outro.MP3"))
        ' Only Outro is new; Intro is changed and is expected to be updated rather than added.
        Assert.Equal("1 new file", Scan())

        Assert.Equal("Encore.wav,Intro.wav,Outro.MP3,Thunder.WAV", VisibleTracks())
        Assert.Equal(4, TrackCount())
        ' Thunder moves to row index 3 but keeps its ID, so the rescan has not added it again.
        Assert.Equal(sThunderId, Window.iGridLibrary.Cells(3, "ID").Text)
        Assert.Equal(CLng(44 + 4000), CLng(Window.iGridLibrary.Cells(1, "FileSize").Value))
        Assert.Equal(".mp3", Window.iGridLibrary.Cells(2, "FileExt").Text)
        Assert.StartsWith("4 tracks total - 4 visible", Window.sbText.Text)
    End Sub

    <Fact>
    Public Sub ValidateMarksAMissingTrackAndCanRemoveIt()
        StartBehindGate()
        Scan()
        File.Delete(Path.Combine(sMusic, "Intro.wav"))

        Using New Answer("Validate")
            ' The reply clicks Validate in the validate dialog, with automatic deletion left off.
            Run("DoValidate")
        End Using
        ' Grid order is Encore, Intro, Thunder, so only the missing Intro is marked; it is marked,
        ' not removed, so the count stays at 3.
        Assert.Equal("0,1,0", String.Join(",", From r As iGRow In Window.iGridLibrary.Rows Select r.Cells("Valid").Text))
        Assert.Equal(3, TrackCount())

        ' The reply casts without checking the type, so the validate dialog must be the first
        ' modal window; "OK" then answers the message that follows.
        Using New Answer(Function(f As Form)
                             CType(f, frmValidateFiles).chkAutoDel.Checked = True
                             Return Answer.Click(f, "Validate")
                         End Function, "OK")
            Run("DoValidate")
        End Using
        Assert.Equal("Encore.wav,Thunder.WAV", VisibleTracks())
        Assert.Equal(2, TrackCount())
    End Sub

    ''' <summary>
    ''' Makes the named track the current and only selected row, as a click on it does.
    ''' </summary>
    Private Sub SelectTrack(ByVal sName As String)
        For Each row As iGRow In Window.iGridLibrary.Rows
            ' Every other row is unselected, and the matching row also becomes the current one.
            row.Selected = row.Cells("FileName").Text = sName
            If row.Selected Then Window.iGridLibrary.CurRow = row
        Next
    End Sub

    <Fact>
    Public Sub RemoveTakesTheTrackFromTheLibraryAndDeleteAlsoFromTheDisk()
        StartBehindGate()
        Scan()

        SelectTrack("Intro.wav")
        Using a As New Answer("Yes")
            Window.mnuEditRemove.PerformClick()
            ' Only one window, the Remove Track prompt, was answered.
            Assert.Equal({"Remove Track"}, a.Seen)
        End Using
        Assert.Equal("Encore.wav,Thunder.WAV", VisibleTracks())
        Assert.Equal(2, TrackCount())
        ' Remove takes the track out of the library only; the file stays on disk.
        Assert.True(File.Exists(Path.Combine(sMusic, "Intro.wav")))

        SelectTrack("Thunder.WAV")
        Using New Answer(Function(f As Form)
                             ' Ticking this box is expected to turn the delete prompt off, saved
                             ' as DeletePrompt "0" in the registry; "1" is the default read when
                             ' the key is missing.
                             CType(f, frmConfirm2).chkHideDialog.Checked = True
                             Return Answer.Click(f, "Yes")
                         End Function)
            Window.mnuEditRemoveDelete.PerformClick()
        End Using
        Assert.Equal("Encore.wav", VisibleTracks())
        Assert.Equal(1, TrackCount())
        Assert.False(File.Exists(Path.Combine(sMusic, "Thunder.WAV")))
        Assert.Equal("0", fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "DeletePrompt", "1"))
    End Sub

    Private Function Ids() As String
        ' Sorted as text, so the result does not depend on the grid's row order.
        Return String.Join(",", From r As iGRow In Window.iGridLibrary.Rows Select r.Cells("ID").Text Order By Text)
    End Function

    <Fact>
    Public Sub ClearAllTracksEmptiesTheLibraryAndRestartsItsCounter()
        StartBehindGate()
        Scan()
        ' The second scan finds no new files, so the IDs stay 1, 2 and 3.
        Scan()
        Assert.Equal("1,2,3", Ids())

        ' Clearing asks twice, and the two titles are expected in this order.
        Using a As New Answer("Yes", "Yes")
            Window.mnuFileDataClear.PerformClick()
            Assert.Equal({"Clear all tracks from database", "Confirm Clear Tracks"}, a.Seen)
        End Using
        Assert.Equal("", VisibleTracks())
        Assert.Equal(0, TrackCount())

        Scan()
        ' After the clear, IDs start again from 1 rather than going on from 4.
        Assert.Equal("1,2,3", Ids())
    End Sub

    <Fact>
    Public Sub TheTagBoxesSuggestTheLibrarysArtistsAlbumsAndYears()
        StartTagged()
        Dim limit As DateTime = Now.AddSeconds(10)
        ' Waits for the autocomplete worker's ready flag, for at most 10 seconds, while the
        ' window's messages run.
        Do Until bDictionaryReady OrElse Now > limit
            Application.DoEvents()
        Loop

        Assert.Equal(AutoCompleteSource.CustomSource, Window.txtTagArtist.AutoCompleteSource)
        Assert.True(Window.txtTagArtist.AutoCompleteCustomSource.Contains("The Beatles"))
        Assert.True(Window.txtTagArtist.AutoCompleteCustomSource.Contains("AC/DC"))
        Assert.True(Window.txtTagAlbum.AutoCompleteCustomSource.Contains("Abbey Road"))
        Assert.True(Window.txtTagYear.AutoCompleteCustomSource.Contains("1969"))
    End Sub
End Class
