Imports System.Reflection
Imports WeltaRel

''' <summary>
''' The library window's dialogs: visible columns, regular expression samples, help, about and the
''' data error list, from the library window behind the licence gate.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    Private ReadOnly library As New Library

    Public Sub Dispose() Implements IDisposable.Dispose
        library.Dispose()
    End Sub

    <Fact>
    Public Sub TheColumnsDialogShowsTheTickedColumnsAndHidesTheOthers()
        Dim listed As New List(Of String)
        library.Answer(Of frmColumns)(Sub(f)
                                          listed.AddRange(f.clbColumns.Items.Cast(Of String))
                                          f.clbColumns.SetItemChecked(listed.IndexOf("Path"), False)
                                          f.clbColumns.SetItemChecked(listed.IndexOf("Collection"), True)
                                          f.cmdOK.PerformClick()
                                      End Sub)

        library.main.mnuViewColumns.PerformClick()

        Assert.Equal({"Collection", "Path", "Filename"}, listed.Take(3))
        Assert.DoesNotContain("ID", listed)
        Assert.False(library.main.iGridLibrary.Cols("FilePath").Visible)
        Assert.True(library.main.iGridLibrary.Cols("catalog").Visible)
        Assert.True(library.main.iGridLibrary.Cols("FileName").Visible)
    End Sub

    <Fact>
    Public Sub ASampleExpressionPickedForAFilterRuleBecomesItsValue()
        Dim fRule As New frmEditRx With {._FilterRule = FilterRuleType.RegEx}
        fRule.Show()
        library.Answer(Of frmRegExSamples)(Sub(f)
                                               f.lvSamples.Items(4).Selected = True
                                               f.cmdOK.PerformClick()
                                           End Sub)

        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fRule.lblRegExSamples,
            New Object() {New LinkLabelLinkClickedEventArgs(fRule.lblRegExSamples.Links(0))})

        Assert.Equal("remix|edit|mix", fRule.txtValue.Text)
        Assert.Equal("remix|edit|mix", fRule._FilterValue)
    End Sub

    <Fact>
    Public Sub HelpAboutAndTheDataErrorListOpen()
        library.main.mnuHelpShowHelp.PerformClick()
        library.main.mnuHelpShowHelp.PerformClick()
        Dim help As frmHelp = Assert.Single(Application.OpenForms.OfType(Of frmHelp))
        Assert.StartsWith("Media Manager", help.rText.Text)
        help.cmdClose.PerformClick()
        Assert.False(bHelpBusy)

        Dim about As String = Nothing
        library.Answer(Of frmAbout)(Sub(f)
                                        about = f.lblName.Text & " " & f.lblVersion.Text & vbLf & f.txtAbout.Text
                                        f.btnOK.PerformClick()
                                    End Sub)
        library.main.mnuHelpAbout.PerformClick()
        Assert.StartsWith("WeltaRel Version 1.0" & vbLf & "WeltaRel" & vbCrLf & "AlteNor Media Player System", about)

        ' A failed update of the database is listed as DBStuff reports it; the list pages back and
        ' forth, and closing it only hides it.
        fError.ShowError("Update Exception Error", "no such column: tag_Foo", "UPDATE MyMedia SET tag_Foo=@p1")
        fError.ShowError("Update Exception Error", "database is locked", "UPDATE MyMedia SET tag_Type=@p1")
        Assert.True(fError.Visible)
        Assert.Equal("Error 2 of 2.", fError.lblStatus.Text)
        fError.btLast.PerformClick()
        Assert.Equal("Error 1 of 2.", fError.lblStatus.Text)
        Assert.Equal("no such column: tag_Foo", fError.txtMessage.Text)
        fError.cmdClose.PerformClick()
        Assert.False(fError.Visible)
        Assert.False(fError.IsDisposed)
    End Sub
End Class
