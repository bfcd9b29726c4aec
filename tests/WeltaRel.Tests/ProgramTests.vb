Imports System.IO
Imports System.Threading

''' <summary>
''' The jobs that end the program (exit, and a database change, which restarts it), each run in a
''' process of its own by Harness, behind the licence gate, with the test's folder as home.
''' </summary>
Public Class ProgramTests
    Implements IDisposable

    Private ReadOnly sHome As String = Path.Combine(Path.GetTempPath(), "weltarel-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(sHome)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(sHome, True)
    End Sub

    ''' <summary>
    ''' Runs the program through the given runs, one process each; after a database change the
    ''' restarted program takes the next run. Returns the state the last run, a "report", wrote.
    ''' </summary>
    Private Function RunProgram(ByVal ParamArray runs As String()) As String
        File.WriteAllLines(Path.Combine(sHome, "runs.txt"), runs)
        Dim sErrors As String = ""
        Dim i As Integer = 0
        While i < runs.Length
            Dim psi As New ProcessStartInfo("mono", """" & GetType(Harness).Assembly.Location & """") With {.UseShellExecute = False, .RedirectStandardError = True}
            psi.EnvironmentVariables("HOME") = sHome
            Using p As Process = Process.Start(psi)
                sErrors &= p.StandardError.ReadToEnd()
                Assert.True(p.WaitForExit(60000))
            End Using
            i += If(runs(i).StartsWith("create") OrElse runs(i).StartsWith("select"), 2, 1)
        End While
        ' Mono may end a program with 255 instead of End's 0 when it finalizes a control after the
        ' display is closed, so what the runs leave is checked, not the exit code.
        Dim sReport As String = Path.Combine(sHome, "report.txt")
        Dim limit As DateTime = Now.AddSeconds(60)
        Do Until File.Exists(sReport) OrElse Now > limit
            Thread.Sleep(100)
        Loop
        Assert.True(File.Exists(sReport), sErrors)
        Dim sState As String = File.ReadAllText(sReport).Replace(vbLf, " ").Trim()
        File.Delete(sReport)
        Return sState
    End Function

    <Fact>
    Public Sub ANewLibraryIsCreatedOrAnotherSelectedAndTheProgramRestartsOnIt()
        Assert.StartsWith("database=MyMedia", RunProgram("report"))

        Assert.StartsWith("database=Second", RunProgram("create Second", "report"))
        Assert.True(File.Exists(Path.Combine(sHome, "AMPS", "MediaManager", "data2010", "Second.db3")))

        Assert.StartsWith("database=MyMedia", RunProgram("select MyMedia", "report"))
    End Sub

    <Fact>
    Public Sub TheViewOptionsAndTheColumnLayoutAreKeptForTheNextRun()
        Assert.Equal("database=MyMedia Ext=True toolbar=False sidebar=True groups=False", RunProgram("report"))

        Assert.Equal("database=MyMedia Ext=False toolbar=True sidebar=False groups=True", RunProgram("view", "report"))
    End Sub

    <Fact>
    Public Sub ExitSavesTheSettings()
        RunProgram("exit", "report")

        Dim sSettings As String = File.ReadAllText(Path.Combine(sHome, "AMPS", "xml", "WeltaRel.xml"), Text.Encoding.Unicode)
        Assert.Contains("<item key=""RTL"" value=""0"" />", sSettings)
        Dim sUser As String = Assert.Single(Directory.GetFiles(sHome, "user.config", SearchOption.AllDirectories))
        Assert.Contains("FileExt", File.ReadAllText(sUser))
    End Sub
End Class
