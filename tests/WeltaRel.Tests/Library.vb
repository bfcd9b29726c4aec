Imports System.IO
Imports WeltaRel

''' <summary>
''' The library window started behind the licence gate (see Behind) on a new library, and shown,
''' with the player and the error list of that start; and a folder for the test's tracks.
''' </summary>
Friend Class Library
    Implements IDisposable

    Public ReadOnly main As frmMain
    Public ReadOnly sFolder As String = Path.Combine(Path.GetTempPath(), "weltarel-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(sFolder)
        FirstStart()
        fAudio.Dispose()
        fAudio = New frmAudio
        fError.Dispose()
        fError = New frmDataError
        main = StartBehindGate()
        main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            f.Dispose()
        Next
        FirstStart()
        Directory.Delete(sFolder, True)
    End Sub

    ''' <summary>
    ''' Writes a silent MP3 of the given number of frames (MPEG-1 layer III, 32 kHz, 32 kbit/s mono,
    ''' 1152 samples a frame: 70 frames last 2.52 s) and, when a title is given, an ID3v2 tag.
    ''' </summary>
    Public Function Mp3(ByVal sName As String, ByVal iFrames As Integer, Optional ByVal sTitle As String = Nothing, Optional ByVal sArtist As String = "") As String
        Dim sPath As String = Path.Combine(sFolder, sName)
        Dim frame(143) As Byte
        frame(0) = &HFF : frame(1) = &HFB : frame(2) = &H18 : frame(3) = &HC0
        Using fs As FileStream = File.Create(sPath)
            For i As Integer = 1 To iFrames
                fs.Write(frame, 0, frame.Length)
            Next
        End Using
        If sTitle IsNot Nothing Then
            Dim f As TagLib.File = TagLib.File.Create(sPath)
            Dim t As TagLib.Tag = f.GetTag(TagLib.TagTypes.Id3v2, True)
            t.Title = sTitle
            t.Performers = New String() {sArtist}
            f.RemoveTags(TagLib.TagTypes.Id3v1)
            f.Save()
        End If
        Return sPath
    End Function

    ''' <summary>
    ''' Scans the test's folder into the library with the media scanner; the first track is then
    ''' selected.
    ''' </summary>
    Public Sub Scan()
        Behind.Scan(sFolder)
    End Sub

    ''' <summary>
    ''' A reply for Answer that works a dialog of type T.
    ''' </summary>
    Public Shared Function Dialog(Of T As Form)(ByVal action As Action(Of T)) As Func(Of Form, Boolean)
        Return Function(f As Form)
                   If TypeOf f IsNot T Then Return False
                   action(CType(f, T))
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' Lets the forms run until the condition holds, for at most the given seconds.
    ''' </summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal dSeconds As Double = 5) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(dSeconds)
        While Not condition() AndAlso DateTime.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condition()
    End Function
End Class
