' Drives the library window's dialogs through their menu items and links while an Answer works
' each modal dialog as it comes up, and checks what the dialogs show and what they change in the
' grid, the rule editor, the help and about windows and the data error list. Each test gets its
' own Library, whose start and disposal reset the program's folders and modules, so no dialog
' state carries over from one test to the next.
Imports System.Reflection
Imports WeltaRel

''' <summary>
''' The library window's dialogs: visible columns, regular expression samples, help, about and the
''' data error list, from the library window behind the licence gate.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' Built anew for each test, because xUnit makes a new instance of the class per test; Dispose
    ''' closes every open form and clears the start again.
    ''' </summary>
    Private ReadOnly library As New Library

    Public Sub Dispose() Implements IDisposable.Dispose
        library.Dispose()
    End Sub

    <Fact>
    Public Sub TheColumnsDialogShowsTheTickedColumnsAndHidesTheOthers()
        Dim listed As New List(Of String)
        ' The reply from Library.Dialog returns False for any other window, so Answer keeps it
        ' queued until the columns dialog is the top modal window.
        Using New Answer(Library.Dialog(Of frmColumns)(Sub(f)
                                                          listed.AddRange(f.clbColumns.Items.Cast(Of String))
                                                          ' The list's names differ from the grid's column
                                                          ' keys: unticking Path hides FilePath and ticking
                                                          ' Collection shows catalog, as the asserts below
                                                          ' expect.
                                                          f.clbColumns.SetItemChecked(listed.IndexOf("Path"), False)
                                                          f.clbColumns.SetItemChecked(listed.IndexOf("Collection"), True)
                                                          f.cmdOK.PerformClick()
                                                      End Sub))
            library.main.mnuViewColumns.PerformClick()
        End Using

        Assert.Equal({"Collection", "Path", "Filename"}, listed.Take(3))
        Assert.DoesNotContain("ID", listed)
        Assert.False(library.main.iGridLibrary.Cols("FilePath").Visible)
        Assert.True(library.main.iGridLibrary.Cols("catalog").Visible)
        Assert.True(library.main.iGridLibrary.Cols("FileName").Visible)
    End Sub

    <Fact>
    Public Sub ASampleExpressionPickedForAFilterRuleBecomesItsValue()
        Dim fRule As New frmEditRx With {._FilterRule = FilterRuleType.RegEx}
        ' Shown without a modal loop so that its link can be clicked from here; the samples dialog
        ' the link opens is then the top modal window for Answer.
        fRule.Show()
        Using New Answer(Library.Dialog(Of frmRegExSamples)(Sub(f)
                                                               f.lvSamples.Items(4).Selected = True
                                                               f.cmdOK.PerformClick()
                                                           End Sub))
            ' OnLinkClicked is protected, so it is invoked by reflection with the label's first
            ' link, which raises LinkClicked as a mouse click would.
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fRule.lblRegExSamples,
                New Object() {New LinkLabelLinkClickedEventArgs(fRule.lblRegExSamples.Links(0))})
        End Using

        Assert.Equal("remix|edit|mix", fRule.txtValue.Text)
        Assert.Equal("remix|edit|mix", fRule._FilterValue)
    End Sub

    <Fact>
    Public Sub HelpAboutAndTheDataErrorListOpen()
        library.main.mnuHelpShowHelp.PerformClick()
        ' A second click while help is open must not open another window: Assert.Single below
        ' expects exactly one frmHelp.
        library.main.mnuHelpShowHelp.PerformClick()
        Dim help As frmHelp = Assert.Single(Application.OpenForms.OfType(Of frmHelp))
        Assert.StartsWith("Media Manager", help.rText.Text)
        help.cmdClose.PerformClick()
        Assert.False(bHelpBusy)

        Dim about As String = Nothing
        Using New Answer(Library.Dialog(Of frmAbout)(Sub(f)
                                                        ' Read inside the reply, while the dialog is still
                                                        ' open.
                                                        about = f.lblName.Text & " " & f.lblVersion.Text & vbLf & f.txtAbout.Text
                                                        f.btnOK.PerformClick()
                                                    End Sub))
            library.main.mnuHelpAbout.PerformClick()
        End Using
        ' The name and version are joined with vbLf here, while the about text is expected to
        ' break its own lines with vbCrLf.
        Assert.StartsWith("WeltaRel Version 1.0" & vbLf & "WeltaRel" & vbCrLf & "AlteNor Media Player System", about)

        ' The analyzer's updates of a library that has turned read-only are listed, and it goes on;
        ' the list pages back and forth, and closing it only hides it.
        library.Mp3("a.mp3", 10)
        library.Mp3("b.mp3", 10)
        library.Scan()
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew()
        Dim cmd As Data.IDbCommand = CType(con.GetCommand, Data.IDbCommand)
        ' query_only makes SQLite refuse writes on this connection; the asserts below expect two
        ' refused tag updates, each listed with SQLite error 8, rather than a stop of the
        ' analyzer.
        cmd.CommandText = "PRAGMA query_only = ON"
        cmd.ExecuteNonQuery()
        con.Release()
        Using New Answer(Library.Dialog(Of frmTrackAnalyze)(Sub(f)
                                                               f.chkForceScan.Checked = True
                                                               f.chkAnalyzeLength.Checked = False
                                                               f.cmdOK.PerformClick()
                                                           End Sub))
            library.main.mnuToolsTagScan.PerformClick()
        End Using
        ' The list opens on its latest error, 2 of 2, and btLast steps back to the first one,
        ' whose message and SQL text are checked.
        Assert.True(fError.Visible)
        Assert.Equal("Error 2 of 2.", fError.lblStatus.Text)
        fError.btLast.PerformClick()
        Assert.Equal("Error 1 of 2.", fError.lblStatus.Text)
        Assert.Equal("SQLite Error 8: 'attempt to write a readonly database'.", fError.txtMessage.Text)
        Assert.StartsWith("UPDATE MyMedia SET tag_Type=@p1", fError.txtInfo.Text)
        fError.cmdClose.PerformClick()
        Assert.False(fError.Visible)
        Assert.False(fError.IsDisposed)
    End Sub
End Class
