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

    Private ReadOnly sMusic As String = Path.Combine(Path.GetTempPath(), "weltarel-music-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        FirstStart()
        Directory.CreateDirectory(Path.Combine(sMusic, "Live"))
        WriteWav(Path.Combine(sMusic, "Intro.wav"), 2)
        WriteWav(Path.Combine(sMusic, "Thunder.WAV"))
        WriteWav(Path.Combine(sMusic, "Live", "Encore.wav"))
        File.WriteAllText(Path.Combine(sMusic, "notes.txt"), "not a track")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        FirstStart()
        Directory.Delete(sMusic, True)
    End Sub

    ''' <summary>
    ''' Runs the media scanner on the music folder as Tools > Media Scanner does: the folder typed
    ''' in, Scan clicked, Close clicked when it is done.
    ''' </summary>
    Private Function Scan() As Answer
        Dim a As New Answer(Function(f As Form)
                                If TypeOf f IsNot frmFolderScan Then Return False
                                Dim scanner As frmFolderScan = CType(f, frmFolderScan)
                                scanner.txtSourcePath.Text = sMusic
                                Return Answer.Click(scanner, "Scan")
                            End Function, "Close")
        Using a
            Run("DoStartMediaScan")
        End Using
        Return a
    End Function

    <Fact>
    Public Sub TheStartMakesTheLibraryAndLoadsItsTracksIntoTheGrid()
        StartBehindGate()
        Dim sLibrary As String = MapPath("C:\AMPS\MediaManager\data2010\MyMedia.db3")
        Assert.True(File.Exists(sLibrary))
        Assert.Equal("", VisibleTracks())
        Scan()
        FirstStartKeepingData()

        StartBehindGate()

        Assert.Equal("Encore.wav,Intro.wav,Thunder.WAV", VisibleTracks())
        Assert.Equal("3 tracks total - 3 visible", Main.sbText.Text.Substring(0, 26))
        Assert.Equal("MyMedia", Main.sbDatabaseType.Text)
    End Sub

    ''' <summary>
    ''' A second start of the program: what the first left in the modules goes, the folders stay.
    ''' </summary>
    Private Sub FirstStartKeepingData()
        SharpLibrary.Data.PooledConnection.ReleaseAll()
        SharpLibrary.Data.PooledConnection.CloseDatabase()
        WeltaRel.My.MyProject.Forms.frmMain = Nothing
    End Sub
End Class
