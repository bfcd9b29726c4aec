Imports System.IO
Imports System.Threading

''' <summary>
''' A start of AMPSFX4.exe in its own process, as a user starts it, with the test's folder as home
''' (its C:\AMPS and C:\AMPS_47 are home/AMPS and home/AMPS_47). Mono's trace shows the settings
''' file it opens and how the licence gate ends the start; whatever the start leaves waiting for a
''' user is then ended.
''' </summary>
Public Class StartTests
    Implements IDisposable

    Private ReadOnly sHome As String = Path.Combine(Path.GetTempPath(), "ampsfx-home-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly sProgramFolder As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
    Private bEnded As Boolean

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(sHome, "AMPS_47"))
    End Sub

    ''' <summary>
    ''' Ends the processes started with the test's home: a message box left open, or the
    ''' registration program that the start ran.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In Process.GetProcesses()
            Try
                If File.ReadAllText("/proc/" & p.Id & "/environ").Contains("HOME=" & sHome & ChrW(0)) Then p.Kill()
            Catch ex As Exception
            End Try
        Next
        Directory.Delete(sHome, True)
    End Sub

    ''' <summary>
    ''' Starts the program and returns its trace of opened settings files, started programs and
    ''' message boxes, up to the first line holding sUntil; then waits up to iEndMs for it to end.
    ''' </summary>
    Private Function Start(ByVal sUntil As String, ByVal iEndMs As Integer) As String
        Dim psi As New ProcessStartInfo("mono", "--trace=M:AMPSFX4.XMLINI:.ctor,M:System.Diagnostics.Process:Start,M:Microsoft.VisualBasic.Interaction:MsgBox """ &
                                        Path.Combine(sProgramFolder, "AMPSFX4.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        psi.EnvironmentVariables("HOME") = sHome
        Dim sTrace As String = ""
        Dim reached As New ManualResetEvent(False)
        Using p As New Process With {.StartInfo = psi}
            AddHandler p.OutputDataReceived, Sub(sender, e)
                                                 If e.Data IsNot Nothing AndAlso e.Data.Contains("ENTER:") Then
                                                     sTrace &= e.Data & vbLf
                                                     If e.Data.Contains(sUntil) Then reached.Set()
                                                 End If
                                             End Sub
            p.Start()
            p.BeginOutputReadLine()
            reached.WaitOne(30000)
            bEnded = p.WaitForExit(iEndMs)
        End Using
        Return sTrace
    End Function

    <Fact>
    Public Sub WithoutARegistrationFileTheStartRunsAbkeyFromItsFolderAndEnds()
        Dim sTrace As String = Start("abkey.exe", 10000)

        Assert.Contains(":" & sHome & "/AMPS/xml/SettingsAmpsFx.xml]", sTrace)
        Assert.Contains(":" & sProgramFolder & "/abkey.exe]", sTrace)
        Assert.True(bEnded)
    End Sub

    <Fact>
    Public Sub ARegistrationFileTheEngineCannotVerifyIsRefusedAndOKEndsTheStart()
        File.WriteAllText(Path.Combine(sHome, "AMPS_47", "Registration.txt"), "LicenseType=Pro" & vbCrLf & "Expires=2099-01-01")
        Directory.CreateDirectory(Path.Combine(sHome, "AMPS", "xml"))

        ' xdotool presses Return on the message box, its OK, once the box shows.
        Process.Start("timeout", "30 xdotool search --sync --onlyvisible --name ^AMPSFX4$ key --window %@ Return").Dispose()
        Dim sTrace As String = Start("MsgBox", 15000)

        Assert.Contains("The Registration file could not be read.", sTrace)
        Assert.DoesNotContain("abkey.exe", sTrace)
        Assert.True(bEnded)
        Assert.True(File.Exists(Path.Combine(sHome, "AMPS", "xml", "SettingsAmpsFx.xml")))
    End Sub
End Class
