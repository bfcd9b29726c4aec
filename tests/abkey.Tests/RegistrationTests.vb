Imports System.IO
Imports System.Net
Imports System.Threading
Imports abkey

''' <summary>
''' The registration launcher's jobs. A start runs abkey.exe in its own process, as 003 and 007
''' start it, with the test's folder as home (its C:\AMPS_47 is home/AMPS_47); Mono's trace shows
''' the first screen it reaches, and the process is then ended, as its dialog waits for a user.
''' The dialogs the routing opens are driven in this process by a timer inside their modal loop.
''' </summary>
Public Class RegistrationTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID-named folder under the temp path, so two runs do not share registration files; it
    ''' also becomes HOME for the child process.
    ''' </summary>
    Private ReadOnly sHome As String = Path.Combine(Path.GetTempPath(), "abkey-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Only the tests that need this folder create it, so the first test can start with no data
    ''' folder at all.
    ''' </summary>
    Private ReadOnly sData As String = Path.Combine(sHome, "AMPS_47")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with its own empty home.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(sHome)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The delete is recursive, so it also removes SYMEDOR.xml, Migrate.xml and downloaded
        ' files.
        Directory.Delete(sHome, True)
    End Sub

    ''' <summary>
    ''' Returns the trace line of the first routing call (DoRegStart, DoExpired) or MsgBox of a start.
    ''' </summary>
    Private Function StartUntilFirstScreen() As String
        ' The executable is looked up beside the assembly that holds frmMain, so the child runs
        ' the same build this test loaded.
        Dim sExe As String = Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "abkey.exe")
        ' Mono writes an ENTER line with the arguments for each traced method. The tests therefore
        ' match message text, not just the method name. UseShellExecute must be False for the
        ' environment change and the stdout redirect to take effect.
        Dim psi As New ProcessStartInfo("mono", "--trace=M:abkey.frmMain:DoRegStart,M:abkey.frmMain:DoExpired,M:Microsoft.VisualBasic.Interaction:MsgBox """ & sExe & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        ' Without this, the child would read and write the real user's data folder.
        psi.EnvironmentVariables("HOME") = sHome
        Dim sLine As String = Nothing
        Dim reached As New ManualResetEvent(False)
        Using p As New Process With {.StartInfo = psi}
            ' The handler runs on a pool thread. Only the first ENTER line is kept, and later
            ' output is ignored. e.Data is Nothing at end of stream, so that case is skipped.
            AddHandler p.OutputDataReceived, Sub(sender, e)
                                                 If sLine Is Nothing AndAlso e.Data IsNot Nothing AndAlso e.Data.Contains("ENTER:") Then
                                                     sLine = e.Data
                                                     reached.Set()
                                                 End If
                                             End Sub
            p.Start()
            p.BeginOutputReadLine()
            ' The wait is at most 30 seconds. If no ENTER line arrives, sLine stays Nothing and
            ' the caller's Contains asserts fail.
            reached.WaitOne(30000)
            ' The first screen waits for a user, so the child would not exit by itself.
            ' WaitForExit then lets it finish ending before Dispose deletes its home.
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        End Using
        Return sLine
    End Function

    ''' <summary>
    ''' Runs a routing call; each time a form of type T is open, check sees it and closes it.
    ''' </summary>
    Private Sub DriveDialogs(ByVal routing As Action, ByVal check As Action(Of Form))
        ' A Forms timer ticks through the UI message loop. The modal loop inside routing() keeps
        ' pumping messages, so ticks still fire while routing() is blocked in a dialog.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' Only one form is handled per tick. Exit For leaves the
                                       ' loop before the closed form's removal can change
                                       ' OpenForms mid-enumeration, and the next tick finds the
                                       ' next dialog.
                                       If f.Modal AndAlso f.Visible Then check(f) : Exit For
                                   Next
                               End Sub
        timer.Start()
        routing()
        ' routing() returns only after its last dialog closes, and disposing the timer then stops
        ' further ticks.
        timer.Dispose()
    End Sub

    Private Sub UseDataFolder()
        Directory.CreateDirectory(sData)
        ' The path is stored with a trailing separator. iniSYMEDOR opens SYMEDOR.xml in the same
        ' folder, so in-process routing works on this test's files.
        appDataFolder = sData & Path.DirectorySeparatorChar
        iniSYMEDOR = New XMLINI(Path.Combine(sData, "SYMEDOR.xml"))
    End Sub

    <Fact>
    Public Sub AMissingDataFolderEndsWithTheCriticalError()
        ' AMPS_47 is never created here, so startup reaches MsgBox with the critical message
        ' before any routing call.
        Dim sScreen As String = StartUntilFirstScreen()

        Assert.Contains("MsgBox", sScreen)
        Assert.Contains("Unable to open registration data.", sScreen)
    End Sub

    <Fact>
    Public Sub AMissingRegistrationFileGoesToRegistrationStartThenTheWizardInResetMode()
        ' The folder exists but holds no SYMEDOR.xml, which leads startup to DoRegStart instead of
        ' MsgBox.
        Directory.CreateDirectory(sData)

        Dim sScreen As String = StartUntilFirstScreen()

        Assert.Contains("DoRegStart", sScreen)
        Assert.Contains("Could not open the Registration file.", sScreen)

        ' The second half repeats the same routing in this process so that its dialogs can be
        ' inspected. A stored key is written first to show what reset mode does with it.
        UseDataFolder()
        iniSYMEDOR.SaveSetting("Register", "License", "OLD-KEY")
        Dim sSeen As String = ""
        Using main As New frmMain
            DriveDialogs(Sub() main.DoRegStart("Could not open the Registration file."),
                         Sub(f As Form)
                             If TypeOf f Is frmRegisterStart Then
                                 sSeen &= CType(f, frmRegisterStart).lblInfo2.Text & "|"
                                 CType(f, frmRegisterStart).btnOK.PerformClick()
                             Else
                                 Dim wizard As frmRegisterWizard = CType(f, frmRegisterWizard)
                                 sSeen &= wizard.bReset & "|" & wizard.lblWelcome.Text & "|" & wizard.txtLicense.Text
                                 wizard.Close()
                             End If
                         End Sub)
        End Using

        ' sSeen is built as "Registration file not loaded.|" plus "True|This computer is not
        ' registered.|" plus the licence box. The licence box is empty, so the string ends with
        ' "|" even though OLD-KEY is stored.
        Assert.StartsWith("Registration file not loaded.|True|This computer is not registered.", sSeen)
        Assert.EndsWith("|", sSeen)
    End Sub

    <Fact>
    Public Sub AnExpiredLicenceOpensTheWizardInExpiredMode()
        UseDataFolder()
        iniSYMEDOR.SaveSetting("Register", "License", "OLD-KEY")
        Dim sSeen As String = ""
        Using main As New frmMain
            DriveDialogs(Sub() main.DoExpired("License has expired."),
                         Sub(f As Form)
                             Dim wizard As frmRegisterWizard = CType(f, frmRegisterWizard)
                             ' This uses plain assignment rather than appending, so only the last
                             ' wizard seen counts.
                             sSeen = wizard.bExpired & "|" & wizard.lblWelcome.Text & "|" & wizard.txtLicense.Text
                             wizard.Close()
                         End Sub)
        End Using

        ' Unlike reset mode, expired mode fills the licence box with the stored key, OLD-KEY.
        Assert.StartsWith("True|Your license has expired.", sSeen)
        Assert.EndsWith("|OLD-KEY", sSeen)
    End Sub

    <Fact>
    Public Sub ALegacyMigrateXmlIsMovedIntoSymedorXml()
        Directory.CreateDirectory(sData)
        Dim legacy As New XMLINI(Path.Combine(sData, "Migrate.xml"))
        legacy.SaveSetting("Register", "License", "LIC-1234")
        legacy.SaveSetting("Register", "System", "SYS-9")
        legacy.SaveSetting("Register", "Name", "Ann Smith")
        legacy.SaveSetting("Register", "Email", "ann@example.com")
        legacy.SaveSetting("Register", "Email2", "office@example.com")
        legacy.SaveSetting("Register", "Stage", "35")
        ' Commit writes the file to disk before the child process starts and reads it.
        legacy.Commit()

        Dim sScreen As String = StartUntilFirstScreen()

        ' The first traced call's message mentions the migration. Afterwards Migrate.xml is gone
        ' and its values are in SYMEDOR.xml, with Stage raised from 35 to 100. The default "?"
        ' makes any missing key show up in the joined string.
        Assert.Contains("migrated", sScreen)
        Assert.False(File.Exists(Path.Combine(sData, "Migrate.xml")))
        Dim ini As New XMLINI(Path.Combine(sData, "SYMEDOR.xml"))
        Assert.Equal("100|LIC-1234|SYS-9|Ann Smith|ann@example.com|office@example.com",
                     String.Join("|", From k In {"Stage", "License", "System", "Name", "Email", "Email2"} Select ini.GetSetting("Register", k, "?")))
    End Sub

    <Fact>
    Public Sub TheWizardSavesTheDetailsAndTheLicenceServerRefuses()
        UseDataFolder()
        ' Binding port 0 lets the OS pick a free port, which is read back and released for the
        ' refusing server.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim iPort As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Using server As New LicenseServer.RefusingServer(iPort)
            iniSYMEDOR.SaveSetting("Register", "Server", server.Url)
            ' bReset starts the wizard in reset mode. Show is used instead of ShowDialog, so each
            ' PerformClick runs to the end before the next line.
            Using wizard As New frmRegisterWizard With {.bReset = True}
                wizard.Show()
                wizard.btnNext.PerformClick()
                wizard.btnNext.PerformClick()
                ' After two Next clicks the details panel is visible, and lblError already holds
                ' text before anything is typed.
                Assert.True(wizard.pnlDetails.Visible)
                Assert.NotEqual("", wizard.lblError.Text)

                wizard.txtName.Text = "Ann Smith"
                wizard.txtEmail.Text = "ann@example.com"
                wizard.txtLicense.Text = "LIC-1234"
                ' This Next click sends the details. The server refuses, and the finish panel
                ' reports that refusal.
                wizard.btnNext.PerformClick()

                Assert.True(wizard.pnlFinish.Visible)
                Assert.Contains("did not accept", wizard.lblResult.Text)
                wizard.btnNext.PerformClick()
                Assert.Equal(DialogResult.OK, wizard.DialogResult)
            End Using
            ' Exactly one request reaches the server, and it carries the licence and this
            ' computer's SystemID as form fields.
            Dim sRequest As String = Assert.Single(server.Requests)
            Assert.Contains("License=LIC-1234&System=" & New MachineID().SystemID, sRequest)
        End Using
        ' A refusal writes no Registration.txt, but the typed details are still saved in
        ' SYMEDOR.xml, with Stage set to 100.
        Assert.False(File.Exists(Path.Combine(sData, "Registration.txt")))
        Dim ini As New XMLINI(Path.Combine(sData, "SYMEDOR.xml"))
        Assert.Equal("100|LIC-1234|Ann Smith|ann@example.com",
                     String.Join("|", From k In {"Stage", "License", "Name", "Email"} Select ini.GetSetting("Register", k, "?")))
    End Sub

    <Fact>
    Public Sub TheWebClientDownloadsAFileThenItsTextAndReportsAFileItCannotWrite()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        ' HttpListener prefixes must end with "/", so the base address keeps its trailing slash.
        Dim sUrl As String = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        ' The two bytes of the last character fall on either side of a 1024-byte read.
        Dim sText As String = New String("a"c, 1023) & "é"
        Using listener As New HttpListener()
            listener.Prefixes.Add(sUrl)
            listener.Start()
            ' Every request gets the same body. When End Using closes the listener, GetContext
            ' throws, and the empty Catch ends the loop. The background flag keeps the thread from
            ' holding the test host open.
            Dim serving As New Thread(Sub()
                                          Try
                                              Do
                                                  Dim context As HttpListenerContext = listener.GetContext()
                                                  Dim body As Byte() = Text.Encoding.UTF8.GetBytes(sText)
                                                  context.Response.OutputStream.Write(body, 0, body.Length)
                                                  context.Response.Close()
                                              Loop
                                          Catch ex As Exception
                                          End Try
                                      End Sub) With {.IsBackground = True}
            serving.Start()

            Dim sFile As String = Path.Combine(sHome, "notes.txt")
            Dim client As New MyWebClient(sUrl & "notes.txt", sFile)
            Assert.True(client.Download())
            Assert.Equal(sText, File.ReadAllText(sFile))
            ' The downloaded file and the returned string must both equal sText, including the
            ' character whose bytes straddle the read boundary.
            Assert.Equal(sText, client.DownloadString())
            ' The parent folder "missing" does not exist, so the file cannot be written, and
            ' Download reports this by returning False.
            Assert.False(New MyWebClient(sUrl & "notes.txt", Path.Combine(sHome, "missing", "notes.txt")).Download())
        End Using
    End Sub

    <Fact>
    Public Sub MachineIDAcceptsOnlyARecordOfThisComputer()
        Dim mach As New MachineID()
        Dim mine As New Collection
        ' The ID is stored lowercased, so Verify must compare it without regard to case. The
        ' record is keyed "System".
        mine.Add(mach.SystemID.ToLower(), "System")
        Dim other As New Collection
        other.Add("00000-00000-00000-00000", "System")

        Assert.True(mach.Verify(mine))
        Assert.False(mach.Verify(other))
        ' After a failed Verify, ErrorString describes the mismatch.
        Assert.Contains("another computer", mach.ErrorString())
        ' A record with no "System" entry is also rejected.
        Assert.False(mach.Verify(New Collection))
    End Sub
End Class
