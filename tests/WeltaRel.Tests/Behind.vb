Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports TenTec.Windows.iGridLib
Imports WeltaRel

''' <summary>
''' frmMain started behind the licence gate, as the library's jobs run: its Load, which begins with
''' the gate (the audio control's check always refuses), is unhooked, and the steps that follow the
''' gate run in Load's order. The program's folders are those of C:\AMPS mapped under the home
''' folder (HOME is set by WeltaRel.runsettings, or by the test that starts a second process), where
''' the data engine is SQLite.
''' </summary>
Public Module Behind

    Private ReadOnly Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>
    ''' The main window of the program (its default instance, which the dialogs use).
    ''' </summary>
    Public ReadOnly Property Window As frmMain
        Get
            Return WeltaRel.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>
    ''' Calls a method of frmMain by its name, as the program does.
    ''' </summary>
    Public Function Run(ByVal sName As String, ByVal ParamArray args As Object()) As Object
        Try
            Return GetType(frmMain).GetMethod(sName, Flags).Invoke(Window, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>
    ''' A field of frmMain by its name.
    ''' </summary>
    Public Function Field(ByVal sName As String) As Object
        Return GetType(frmMain).GetField(sName, Flags).GetValue(Window)
    End Function

    ''' <summary>
    ''' Clears what one start leaves in the program's modules and the program's folder tree, so the
    ''' next start is a first one.
    ''' </summary>
    Public Sub FirstStart()
        SharpLibrary.Data.PooledConnection.ReleaseAll()
        SharpLibrary.Data.PooledConnection.CloseDatabase()
        Microsoft.Data.Sqlite.SqliteConnection.ClearAllPools()
        WeltaRel.My.MyProject.Forms.frmMain = Nothing
        Dim sRoot As String = MapPath("C:\AMPS")
        If Directory.Exists(sRoot) Then Directory.Delete(sRoot, True)
        sMyDatabase = "MyMedia"
        sDataEngine = ""
        FilterRules = New FilterList
        iFilterCount = 0
        bFilterNone = True
        WeltaRel.My.Settings.bShowHelp = False
    End Sub

    ''' <summary>
    ''' Runs frmMain's start after the licence gate. A new library answers its "Blank database
    ''' prepared." message itself.
    ''' </summary>
    Public Function StartBehindGate() As frmMain
        Dim f As frmMain = Window
        RemoveHandler f.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), f, GetType(frmMain).GetMethod("frmMain_Load", Flags)), EventHandler)
        ' Before the gate.
        iniLibrary = New XMLINI(MapPath("C:\AMPS\xml\WeltaRel.xml"))
        ' After it.
        Run("DoFixGenieTrick")
        DoCheckSetPaths()
        Run("LoadSettings")
        Dim bgw As ComponentModel.BackgroundWorker = CType(Field("bgwData"), ComponentModel.BackgroundWorker)
        bgw.WorkerSupportsCancellation = True
        AddHandler bgw.DoWork, CType([Delegate].CreateDelegate(GetType(ComponentModel.DoWorkEventHandler), f, GetType(frmMain).GetMethod("bgwData_DoWork", Flags)), ComponentModel.DoWorkEventHandler)
        AddHandler bgw.RunWorkerCompleted, CType([Delegate].CreateDelegate(GetType(ComponentModel.RunWorkerCompletedEventHandler), f, GetType(frmMain).GetMethod("bgwData_RunWorkerCompleted", Flags)), ComponentModel.RunWorkerCompletedEventHandler)
        For Each sStep As String In {"PrepareLibraryGrid", "DoSetHighlight", "DoPrepareFonts", "PrepareVisuals", "DoFixupToolbar", "SetUltraColors", "DoCountRows"}
            Run(sStep)
        Next
        Run("SetSideBarMode", WeltaRel.My.Settings.bSideBar)
        Run("SetLockMode")
        Run("ToolTipsMM")
        Using New Answer("OK")
            Run("DataStart")
        End Using
        If CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "MaxWindow", "1")) Then f.WindowState = FormWindowState.Maximized
        Run("DoSelectFirst")
        If CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Programs", "AMPSPreview", "1")) Then f.StartOCX()
        Return f
    End Function

    ''' <summary>
    ''' Runs the media scanner on a folder as Tools > Media Scanner does (the folder typed
    ''' in, Scan clicked, Close clicked when it is done) and returns its "new files" line.
    ''' </summary>
    Public Function Scan(ByVal sFolder As String) As String
        Dim sNew As String = Nothing
        Using New Answer(Function(f As Form)
                             If TypeOf f IsNot frmFolderScan Then Return False
                             CType(f, frmFolderScan).txtSourcePath.Text = sFolder
                             Return Answer.Click(f, "Scan")
                         End Function,
                         Function(f As Form)
                             sNew = CType(f, frmFolderScan).lblNewFiles.Text
                             Return Answer.Click(f, "Close")
                         End Function)
            Run("DoStartMediaScan")
        End Using
        WaitForSearch()
        Return sNew
    End Function

    ''' <summary>
    ''' Lets the window's messages run until the search worker and its pending requests, and the
    ''' autocomplete worker, are done.
    ''' </summary>
    Public Sub WaitForSearch()
        Dim bgw As ComponentModel.BackgroundWorker = CType(Field("bgwData"), ComponentModel.BackgroundWorker)
        Dim dictionary As ComponentModel.BackgroundWorker = CType(Field("backgroundDictionary"), ComponentModel.BackgroundWorker)
        Dim limit As DateTime = Now.AddSeconds(20)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop Until (Not bgw.IsBusy AndAlso Not dictionary.IsBusy AndAlso Not CBool(Field("bWorkerBusy")) AndAlso Not CBool(Field("bRequestPending"))) OrElse Now > limit
    End Sub

    ''' <summary>
    ''' The file names of the grid's visible track rows, in grid order.
    ''' </summary>
    Public Function VisibleTracks() As String
        Dim names As New List(Of String)
        For Each row As iGRow In Window.iGridLibrary.Rows
            If row.Visible AndAlso row.Type = iGRowType.Normal Then names.Add(row.Cells("FileName").Text)
        Next
        Return String.Join(",", names)
    End Function

    ''' <summary>
    ''' Writes a short silent WAV file (8 kHz, 8-bit mono) of the given length in tenths of a second.
    ''' </summary>
    Public Sub WriteWav(ByVal sPath As String, Optional ByVal iTenths As Integer = 1)
        Dim iData As Integer = 800 * iTenths
        Using w As New BinaryWriter(File.Create(sPath))
            w.Write("RIFF".ToCharArray()) : w.Write(36 + iData) : w.Write("WAVEfmt ".ToCharArray())
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write("data".ToCharArray()) : w.Write(iData)
            w.Write(Enumerable.Repeat(CByte(128), iData).ToArray())
        End Using
    End Sub
End Module

''' <summary>
''' While it lives, answers each modal window the program opens (a message box, a dialog) with its
''' own reply: a button by its text, or a Func that works the window and returns True once it has
''' answered. Every window answered is noted in Seen, by its title.
''' </summary>
Public Class Answer
    Implements IDisposable

    Private ReadOnly timer As New System.Windows.Forms.Timer With {.Interval = 50}
    Private ReadOnly replies As New List(Of Object)
    Private bPosted As Boolean
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ByVal ParamArray answers As Object())
        replies.AddRange(answers)
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    ''' <summary>
    ''' The reply goes to the window on top, posted to it, so that a dialog it opens in turn is
    ''' answered by later ticks.
    ''' </summary>
    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If replies.Count = 0 OrElse bPosted Then Return
        Dim top As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible Then top = f
        Next
        If top Is Nothing Then Return
        bPosted = True
        top.BeginInvoke(New MethodInvoker(Sub() Reply(top)))
    End Sub

    Private Sub Reply(ByVal f As Form)
        bPosted = False
        Dim reply As Object = replies(0)
        replies.RemoveAt(0)
        Seen.Add(f.Text)
        Dim done As Boolean
        If TypeOf reply Is [Delegate] Then
            done = CBool(CType(reply, [Delegate]).DynamicInvoke(f))
        Else
            done = Click(f, CStr(reply))
        End If
        If Not done Then
            replies.Insert(0, reply)
            Seen.Remove(f.Text)
        End If
    End Sub

    ''' <summary>
    ''' Clicks the button (or the label that acts as one) of the window whose text, without its
    ''' access key, is sText.
    ''' </summary>
    Public Shared Function Click(ByVal f As Control, ByVal sText As String) As Boolean
        If TypeOf f Is ToolStrip Then
            For Each item As ToolStripItem In CType(f, ToolStrip).Items
                If item.Text = sText Then item.PerformClick() : Return True
            Next
        End If
        For Each c As Control In f.Controls
            If c.Text.Replace("&", "") = sText AndAlso c.Visible AndAlso c.Enabled Then
                If TypeOf c Is IButtonControl Then
                    CType(c, IButtonControl).PerformClick()
                    Return True
                ElseIf TypeOf c Is Label Then
                    GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
                    Return True
                End If
            End If
            If Click(c, sText) Then Return True
        Next
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
