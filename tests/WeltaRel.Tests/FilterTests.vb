' Checks frmMain's non-public RowFilterTest against four sample rows in a standalone iGrid, one
' rule set at a time, and reports the passing rows as their numbers from 1, joined by commas.
' Passing loads the shared FilterRules list and iFilterCount of modFilters before each check, and
' Dispose resets both, because those module-level values outlive any one test instance.
Imports System.Reflection
Imports TenTec.Windows.iGridLib
Imports WeltaRel

''' <summary>
''' The filter rules of clsFilterList as the library's search applies them: the rules are set in
''' modFilters as the filter dialog sets them, and frmMain's row test is run on sample rows.
''' </summary>
Public Class FilterTests
    Implements IDisposable

    ''' <summary>
    ''' A new frmMain that is never shown, so its Load and the licence gate never run; only its row
    ''' test is used.
    ''' </summary>
    Private ReadOnly main As New frmMain
    ''' <summary>
    ''' Its column keys are the data names that each rule carries in DataCol.
    ''' </summary>
    Private ReadOnly grid As New iGrid

    Public Sub New()
        For Each sKey As String In {"FileName", "tag_Artist", "tag_Album", "tag_Year", "tag_Track"}
            grid.Cols.Add(sKey, sKey)
        Next
        ' Rows 1 and 2 differ only in the case of the artist, rows 2 and 4 have a blank album, row
        ' 3 puts brackets and a slash in the artist, and row 4 is blank everywhere.
        For Each sample As String() In {
            New String() {"01 Intro.mp3", "The Beatles", "Abbey Road", "1969", "1/17"},
            New String() {"Come Together.MP3", "the beatles", "", "1969", "2"},
            New String() {"Thunder.wav", "AC/DC (Live)", "Live", "1992", "12"},
            New String() {"untitled.flac", "", "", "", ""}}
            Dim row As iGRow = grid.Rows.Add()
            For c As Integer = 0 To sample.Length - 1
                ' Values go in by column index, in the order the keys were added.
                row.Cells(c).Value = sample(c)
            Next
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        grid.Dispose()
        main.Dispose()
        ' These live in modFilters and outlive this instance, so they are reset for the next test.
        FilterRules = New FilterList
        iFilterCount = 0
    End Sub

    ''' <summary>
    ''' Sets the rules as frmRXFilters does and returns the numbers (1 up) of the rows that pass.
    ''' </summary>
    Private Function Passing(ByVal ParamArray rules As FilterRule()) As String
        ' A fresh list for each call, so rules from an earlier call in the same test never add up.
        FilterRules = New FilterList
        For Each r As FilterRule In rules
            r.Validate()
            FilterRules.Add(r)
        Next
        ' Kept equal to the list's count, as the filter dialog keeps it.
        iFilterCount = FilterRules.Count
        Dim test As MethodInfo = GetType(frmMain).GetMethod("RowFilterTest", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim passed As New List(Of String)
        For i As Integer = 0 To grid.Rows.Count - 1
            ' Rows are numbered from 1 in the result; with no rules every row passes, giving
            ' "1,2,3,4".
            If CBool(test.Invoke(main, New Object() {grid.Rows(i)})) Then passed.Add(CStr(i + 1))
        Next
        Return String.Join(",", passed)
    End Function

    ''' <summary>
    ''' One name serves as both DataName and DataCol, since the grid's keys are the data names.
    ''' </summary>
    Private Function Rule(ByVal sCol As String, ByVal type As FilterRuleType, Optional ByVal sValue As String = "") As FilterRule
        Return New FilterRule With {.DataName = sCol, .DataCol = sCol, .Rule = type, .DataValue = sValue}
    End Function

    <Fact>
    Public Sub TextRulesMatchWithoutRegardToCase()
        Assert.Equal("1,2", Passing(Rule("tag_Artist", FilterRuleType.RegEx, "^the ")))
        ' "01 Intro.mp3" and "Come Together.MP3" both pass, so the pattern ignores case as well.
        Assert.Equal("1,2", Passing(Rule("FileName", FilterRuleType.RegEx, "\.mp3$")))
        ' Contains and Equals take the value as plain text, brackets and slashes included.
        Assert.Equal("3", Passing(Rule("tag_Artist", FilterRuleType.Contains, "dc (li")))
        Assert.Equal("1,2", Passing(Rule("tag_Artist", FilterRuleType.Equals, "THE BEATLES")))
        ' Equals compares the whole value: "beatles" is only part of "The Beatles", so no row
        ' passes.
        Assert.Equal("", Passing(Rule("tag_Artist", FilterRuleType.Equals, "beatles")))
        Assert.Equal("2,4", Passing(Rule("tag_Album", FilterRuleType.Blank)))
        Assert.Equal("1,3", Passing(Rule("tag_Album", FilterRuleType.NotBlank)))
    End Sub

    <Fact>
    Public Sub ComparisonsUseTheLeadingNumberOfTheValue()
        ' Years compare as numbers: only row 3's 1992 exceeds 1970, and row 4's blank year passes
        ' as less than 1970.
        Assert.Equal("3", Passing(Rule("tag_Year", FilterRuleType.CompareGreaterThan, "1970")))
        Assert.Equal("1,2,4", Passing(Rule("tag_Year", FilterRuleType.CompareLessThan, "1970")))
        ' Row 1's "1/17" counts as 1 by its leading number, while row 3's "12" does not equal 1.
        Assert.Equal("1", Passing(Rule("tag_Track", FilterRuleType.CompareEqual, "1")))
        Assert.Equal("2,3,4", Passing(Rule("tag_Track", FilterRuleType.CompareNotEqual, "1")))
    End Sub

    <Fact>
    Public Sub ARowPassesOnlyWhenEveryRuleMatches()
        ' Contains picks rows 1 and 2, the track rule only row 2, and a row must pass both.
        Assert.Equal("2", Passing(Rule("tag_Artist", FilterRuleType.Contains, "beatles"), Rule("tag_Track", FilterRuleType.CompareEqual, "2")))
        Assert.Equal("1,2,3,4", Passing())
    End Sub

    <Fact>
    Public Sub AnExpressionThatDoesNotCompileIsReportedAndLetsEveryRowPass()
        Dim sShown As String = ""
        ' Started before Passing, because the error message is modal and blocks the call until a
        ' tick closes it and keeps its title.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal AndAlso f.Visible Then
                                           sShown = f.Text
                                           f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Dim bad As FilterRule = Rule("tag_Artist", FilterRuleType.RegEx, "([")

        Dim sPassing As String = Passing(bad)

        ' Disposed before the asserts so that it closes no later window.
        timer.Dispose()
        Assert.Equal("Regular Expression Error", sShown)
        ' The rule object passed in is changed to RegExError, and the rows then pass as though it
        ' were absent.
        Assert.Equal(FilterRuleType.RegExError, bad.Rule)
        Assert.Equal("1,2,3,4", sPassing)
    End Sub
End Class
