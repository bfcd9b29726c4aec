Imports System.IO
Imports WeltaRel

''' <summary>
''' A run of the program behind the licence gate in a process of its own, for the jobs that end the
''' process (exit, restart after a database change) and for a look at the window. WeltaRel.Tests.exe
''' takes the first line of ~/runs.txt, keeps the rest for the next run (a restart starts it again),
''' starts frmMain as Behind does, and does what the line says:
''' "view" hides the Ext column, shows the tool bar as images, hides the side bar and shows the
''' column groups from the menus, then exits by File > Exit;
''' "exit" exits by File > Exit;
''' "create NAME" creates the library NAME in File > Database > Select, which restarts the program,
''' and "select NAME" selects it there;
''' "report" writes the grid's state to ~/report.txt and exits;
''' "scan FOLDER" scans the folder into the library, and "show" shows the window until it is closed.
''' </summary>
Public Module Harness

    Public Sub Main()
        Dim sHome As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
        Dim sRuns As String = Path.Combine(sHome, "runs.txt")
        Dim runs As New List(Of String)(File.ReadAllLines(sRuns))
        Dim sRun As String = runs(0)
        runs.RemoveAt(0)
        File.WriteAllLines(sRuns, runs.ToArray())
        WeltaRel.My.Settings.bShowHelp = False
        Dim f As frmMain = StartBehindGate()
        f.Show()
        Application.DoEvents()
        Dim sWords As String() = sRun.Split(" "c)
        Select Case sWords(0)
            Case "view", "exit"
                If sWords(0) = "view" Then
                    Run("PrepareRMenu")
                    f.rmnuFileExt.PerformClick()
                    f.mnuViewTool1.PerformClick()
                    f.mnuViewSideBar.PerformClick()
                    f.mnuViewColGroups.PerformClick()
                End If
                Using New Answer("Yes")
                    f.mnuFileExit.PerformClick()
                End Using
            Case "create", "select"
                Dim pick As Func(Of Form, Boolean) =
                    Function(d As Form)
                        If TypeOf d Is frmNewDatabase Then
                            CType(d, frmNewDatabase).txtNewName.Text = sWords(1)
                        ElseIf TypeOf d Is frmPickDatabase Then
                            For Each row As TenTec.Windows.iGridLib.iGRow In CType(d, frmPickDatabase).iGrid.Rows
                                If row.Cells("Name").Text = sWords(1) Then CType(d, frmPickDatabase).iGrid.CurRow = row
                            Next
                        Else
                            Return False
                        End If
                        Return Answer.Click(d, "OK")
                    End Function
                Using New Answer(If(sWords(0) = "create", "Create New Database", "Select Existing Database"), pick)
                    f.mnuFileDataSelect.PerformClick()
                End Using
            Case "report"
                File.WriteAllLines(Path.Combine(sHome, "report.tmp"), {
                    "database=" & f.sbDatabaseType.Text,
                    "Ext=" & f.iGridLibrary.Cols("FileExt").Visible, "toolbar=" & f.mnuViewTool1.Checked,
                    "sidebar=" & f.mnuViewSideBar.Checked, "groups=" & f.mnuViewColGroups.Checked})
                File.Move(Path.Combine(sHome, "report.tmp"), Path.Combine(sHome, "report.txt"))
            Case "scan", "show"
                If sWords(0) = "scan" Then Scan(sRun.Substring(5))
                Application.Run(f)
        End Select
        End
    End Sub
End Module
