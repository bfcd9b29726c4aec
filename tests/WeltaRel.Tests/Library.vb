Imports System.IO
Imports System.Reflection
Imports TenTec.Windows.iGridLib
Imports WeltaRel

''' <summary>
''' The library window behind the licence gate: frmMain's default instance (the one the other forms
''' reach), shown without its Load, whose licence check refuses every start here; the start's grid
''' and settings steps are run as Load runs them, on fresh settings. It holds a folder for the test's
''' tracks, and answers the modal dialogs the jobs open.
''' </summary>
Friend Class Library
    Implements IDisposable

    Public ReadOnly main As frmMain
    Public ReadOnly sFolder As String = Path.Combine(Path.GetTempPath(), "weltarel-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The dialogs to answer, in order: which form, and what to do on it.
    ''' </summary>
    Private ReadOnly answers As New List(Of Tuple(Of Func(Of Form, Boolean), Action(Of Form)))
    Private WithEvents timer As New Timer With {.Interval = 50}

    Public Sub New()
        Directory.CreateDirectory(sFolder)
        ' A start's own settings, player and error list.
        iniLibrary = New XMLINI
        fAudio.Dispose()
        fAudio = New frmAudio
        fError.Dispose()
        fError = New frmDataError
        main = WeltaRel.My.MyProject.Forms.frmMain
        RemoveHandler main.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), main, "frmMain_Load"), EventHandler)
        main.Show()
        Run("LoadSettings")
        Run("PrepareLibraryGrid")
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If f IsNot main Then f.Dispose()
        Next
        WeltaRel.My.MyProject.Forms.frmMain = Nothing
        Directory.Delete(sFolder, True)
    End Sub

    ''' <summary>
    ''' Runs one of frmMain's own steps by name.
    ''' </summary>
    Public Function Run(ByVal sStep As String, ByVal ParamArray args As Object()) As Object
        Return GetType(frmMain).GetMethod(sStep, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(main, args)
    End Function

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
    ''' Puts the files in the library grid as rows of the database, and selects the first.
    ''' </summary>
    Public Sub Add(ByVal ParamArray files As String())
        For Each sFile As String In files
            Dim fi As New FileInfo(sFile)
            Dim r As iGRow = main.iGridLibrary.Rows.Add()
            r.Cells("ID").Value = r.Index + 1
            r.Cells("Valid").Value = 0
            r.Cells("FilePath").Value = fi.DirectoryName
            r.Cells("FileName").Value = fi.Name
            r.Cells("FileExt").Value = fi.Extension.ToLower
        Next
        Run("DoCountRows")
        main.iGridLibrary.CurRow = main.iGridLibrary.Rows(0)
        main.iGridLibrary.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Answers the next dialog of type T, once it is shown, with the given action.
    ''' </summary>
    Public Sub Answer(Of T As Form)(ByVal action As Action(Of T))
        answers.Add(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) action(CType(f, T))))
    End Sub

    ''' <summary>
    ''' Answers the next message box by its button with the given text.
    ''' </summary>
    Public Sub AnswerMessage(ByVal sButton As String, Optional ByVal texts As List(Of String) = Nothing)
        answers.Add(Tuple.Create(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) f.GetType().Name = "MessageBoxForm",
                                                                       Sub(f)
                                                                           If texts IsNot Nothing Then texts.Add(f.Text)
                                                                           Click(f, sButton)
                                                                       End Sub))
    End Sub

    ''' <summary>
    ''' Clicks the button of a form with the given text ("&amp;" marks left out).
    ''' </summary>
    Public Shared Sub Click(ByVal f As Control, ByVal sButton As String)
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = sButton Then CType(c, Button).PerformClick() : Return
            If c.HasChildren Then Click(c, sButton)
        Next
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        If answers.Count = 0 Then Return
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If f.Visible AndAlso f.Modal AndAlso answers(0).Item1(f) Then
                ' The answer runs after this tick, so that it may open the next dialog.
                f.BeginInvoke(answers(0).Item2, f)
                answers.RemoveAt(0)
                Return
            End If
        Next
    End Sub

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
