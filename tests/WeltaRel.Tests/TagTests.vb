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
End Class
