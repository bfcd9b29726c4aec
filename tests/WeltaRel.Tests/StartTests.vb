Imports System.IO
Imports System.Threading
Imports WeltaRel

''' <summary>
''' The start, run as a user runs it: WeltaRel.exe in its own process, with the test's folder as
''' home (its C:\AMPS_47 is home/AMPS_47). Mono's trace shows the calls the start makes; the audio
''' control's licence check always refuses, so every start ends at the licence gate.
''' </summary>
Public Class StartTests
    Implements IDisposable

    Private ReadOnly sHome As String = Path.Combine(Path.GetTempPath(), "weltarel-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly sBin As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)

    Public Sub New()
        Directory.CreateDirectory(sHome)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(sHome, True)
    End Sub

    ''' <summary>
    ''' Starts WeltaRel.exe and collects the trace until the process ends, or until the first trace
    ''' line holding sUntil, when the process, waiting in a dialog, is ended. Returns the exit code,
    ''' or -1 when it was ended. The abkey.exe processes it started are ended too, as they hold its
    ''' output open; their ids are added to abkey.
    ''' </summary>
    Private Function Start(ByVal sTrace As String, ByVal sUntil As String, ByVal lines As List(Of String), ByVal abkey As List(Of Integer)) As Integer
        Dim psi As New ProcessStartInfo("mono", "--trace=" & sTrace & " """ & Path.Combine(sBin, "WeltaRel.exe") & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("HOME") = sHome
        Dim reached As New ManualResetEvent(False)
        Using p As New Process With {.StartInfo = psi}
            AddHandler p.OutputDataReceived, Sub(sender, e)
                                                 If e.Data Is Nothing Then Return
                                                 SyncLock lines
                                                     If e.Data.Contains("ENTER:") Then lines.Add(e.Data)
                                                 End SyncLock
                                                 If sUntil IsNot Nothing AndAlso e.Data.Contains(sUntil) Then reached.Set()
                                             End Sub
            p.Start()
            p.BeginOutputReadLine()
            Dim iExit As Integer = -1
            If sUntil IsNot Nothing Then reached.WaitOne(60000)
            If p.WaitForExit(If(sUntil Is Nothing, 60000, 0)) Then
                iExit = p.ExitCode
                For i As Integer = 1 To 50
                    abkey.AddRange(AbkeyProcesses())
                    If abkey.Count > 0 Then Exit For
                    Thread.Sleep(100)
                Next
                For Each iPid As Integer In abkey
                    Process.GetProcessById(iPid).Kill()
                Next
            Else
                p.Kill()
            End If
            p.WaitForExit()
            Return iExit
        End Using
    End Function

    ''' <summary>
    ''' The ids of the abkey.exe processes started with this test's home folder.
    ''' </summary>
    Private Function AbkeyProcesses() As List(Of Integer)
        Dim ids As New List(Of Integer)
        For Each sDir As String In Directory.GetDirectories("/proc")
            Dim iPid As Integer
            If Integer.TryParse(Path.GetFileName(sDir), iPid) Then
                Try
                    If File.ReadAllText(Path.Combine(sDir, "cmdline")).Contains("abkey.exe") AndAlso
                       File.ReadAllText(Path.Combine(sDir, "environ")).Contains("HOME=" & sHome & vbNullChar) Then ids.Add(iPid)
                Catch ex As IOException
                End Try
            End If
        Next
        Return ids
    End Function

    <Fact>
    Public Sub WithoutTheRegistrationFileTheStartRunsAbkeyBesideItAndEnds()
        Dim lines As New List(Of String)
        Dim abkey As New List(Of Integer)

        Dim iExit As Integer = Start("M:WeltaRel.frmMain:LaunchSoftReg,M:System.Diagnostics.Process:Start,M:Microsoft.VisualBasic.Interaction:MsgBox", Nothing, lines, abkey)

        ' It ends by itself. (Mono at times finalizes a status bar control after the display is
        ' closed and exits with 255 instead of End's 0.)
        Assert.NotEqual(-1, iExit)
        Assert.Contains(lines, Function(l) l.Contains("LaunchSoftReg"))
        Assert.Contains(lines, Function(l) l.Contains("Process:Start (string)") AndAlso l.Contains(Path.Combine(sBin, "abkey.exe")))
        Assert.DoesNotContain(lines, Function(l) l.Contains("MsgBox"))
        Assert.Single(abkey)
    End Sub

    <Fact>
    Public Sub WithTheRegistrationFileTheRefusedCheckShowsItsReason()
        Directory.CreateDirectory(Path.Combine(sHome, "AMPS_47"))
        File.WriteAllText(Path.Combine(sHome, "AMPS_47", "Registration.txt"), "Name=Ann Smith" & vbCr & "Expires=2099-01-01" & vbCr)
        Dim lines As New List(Of String)

        Dim iExit As Integer = Start("M:WeltaRel.frmMain:LaunchSoftReg,M:WeltaRel.frmMain:PrepareProductType,M:Microsoft.VisualBasic.Interaction:MsgBox", "MsgBox", lines, New List(Of Integer))

        Assert.Equal(-1, iExit)
        Dim sLine As String = Assert.Single(lines)
        Assert.Contains("The Registration file could not be read.", sLine)
    End Sub
End Class
