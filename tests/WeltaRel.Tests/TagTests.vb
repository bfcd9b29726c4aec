Imports System.IO
Imports WeltaRel

''' <summary>
''' The jobs on a track's tags and details, on tracks the test writes, from the library window
''' behind the licence gate.
''' </summary>
Public Class TagTests
    Implements IDisposable

    Private ReadOnly library As New Library

    Public Sub Dispose() Implements IDisposable.Dispose
        library.Dispose()
    End Sub

    Private Function Details() As frmFI_any
        Return Application.OpenForms.OfType(Of frmFI_any)().Last()
    End Function

    Private Function Info(ByVal f As frmFI_any) As String
        Return String.Join("; ", f.lvInfo.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text))
    End Function

    <Fact>
    Public Sub DetailsShowAnMp3sTagsAndRemoveItsTagAfterAskingOrAnotherFilesFormat()
        Dim sWav As String = Path.Combine(library.sFolder, "b.wav")
        Using w As New BinaryWriter(File.Create(sWav))
            ' RIFF header, PCM 8 kHz 8 bit mono, 2 s of silence.
            w.Write("RIFF".ToCharArray()) : w.Write(36 + 16000) : w.Write("WAVEfmt ".ToCharArray())
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write("data".ToCharArray()) : w.Write(16000) : w.Write(New Byte(15999) {})
        End Using
        library.Add(library.Mp3("a.mp3", 70, "Intro", "Ann"), sWav)

        library.main.btnDetails.PerformClick()
        Dim fMp3 As frmFI_any = Details()
        Assert.IsType(Of frmFI_mp3)(fMp3)
        Assert.Contains("Format=MP3; Length=0:02; Bit rate=32 kbps; Channels=1; Tag=id3v2.3; Title=Intro; Artist=Ann;", Info(fMp3))

        ' Removing the id3v2 tag asks first; "Don't ask me this question again" turns the option off.
        library.Answer(Of frmConfirm2)(Sub(f)
                                           f.chkHideDialog.Checked = True
                                           Library.Click(f, "Yes")
                                       End Sub)
        CType(fMp3, frmFI_mp3).cmdRemoveV2.PerformClick()
        Assert.EndsWith("Tag=None", Info(fMp3))
        Assert.Equal("0", fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "id3v2Prompt", "1"))
        Assert.Equal(TagLib.TagTypes.None, TagLib.File.Create(Path.Combine(library.sFolder, "a.mp3")).TagTypesOnDisk)

        library.main.iGridLibrary.CurRow = library.main.iGridLibrary.Rows(1)
        library.main.btnDetails.PerformClick()
        Dim fAny As frmFI_any = Details()
        Assert.IsType(Of frmFI_any)(fAny)
        Assert.Equal("b.wav", fAny.Text)
        Assert.Contains("Format=WAV; Length=0:02", Info(fAny))
    End Sub

    <Fact>
    Public Sub BulkCopiesTheSelectedTracksToAFolderAfterItsHelp()
        library.Add(library.Mp3("a.mp3", 10), library.Mp3("b.mp3", 10), library.Mp3("c.mp3", 10))
        library.main.iGridLibrary.Rows(1).Selected = True
        Dim sTarget As String = IO.Directory.CreateDirectory(Path.Combine(library.sFolder, "copies")).FullName
        Dim results As New List(Of String)
        Dim bMainHidden As Boolean
        library.Answer(Of frmBulkHelp)(Sub(f)
                                           f.chkHide.Checked = True
                                           f.cmdClose.PerformClick()
                                       End Sub)
        library.Answer(Of frmBulkFile)(Sub(f)
                                           bMainHidden = Not library.main.Visible
                                           f.txtTarget.Text = sTarget
                                           f.cmdFiles.PerformClick()
                                           Dim progress As frmBulk3 = Application.OpenForms.OfType(Of frmBulk3).Single()
                                           For Each r As TenTec.Windows.iGridLib.iGRow In progress.iGridTracks.Rows
                                               results.Add(r.Cells("Status").Text & " " & Path.GetFileName(r.Cells("Target").Text))
                                           Next
                                           progress.cmdClose.PerformClick()
                                           f.cmdClose.PerformClick()
                                       End Sub)
        ' Copy is the operation frmBulk2 offers first.
        library.Answer(Of frmBulk2)(Sub(f) f.cmdOK.PerformClick())

        library.main.mnuToolsBulk.PerformClick()
        Dim bHideHelp As Boolean = WeltaRel.My.MySettings.Default.bHideBulkHelp
        WeltaRel.My.MySettings.Default.bHideBulkHelp = False

        Assert.True(bMainHidden)
        Assert.True(library.main.Visible)
        Assert.True(bHideHelp)
        Assert.False(bBulkHelpBusy)
        Assert.Equal({"Copied a.mp3", "Copied b.mp3"}, results)
        Assert.Equal({"a.mp3", "b.mp3"}, IO.Directory.GetFiles(sTarget).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s))
    End Sub
End Class
