' Keeps a named, ordered list of filter rules, built from an XML document whose root holds
' FilterRule child elements and written back out as an XML string. Each FilterRule pairs a data
' name and column with a rule type and a value, and tests a string with IsMatch. Blank and numeric
' rules compare directly. Equals, Contains and RegEx rules compile a case-insensitive Regex from
' the RegEx property and keep it in the rule for later calls. Validate turns a rule whose
' expression will not compile into a RegExError rule, which then matches every input.
Imports System.Xml
Imports System.Text.RegularExpressions
Imports System.Web

Public Class FilterList

    Private _FilterList As List(Of FilterRule) = Nothing
    Public Sub New()
        _FilterList = New List(Of FilterRule)
    End Sub
    ''' <summary>
    ''' Only FilterRule elements that are direct children of the root are read, in document order;
    ''' the root's Name attribute is not read, so Name stays empty after loading.
    ''' </summary>
    Public Sub New(ByVal doc As XmlDocument)
        _FilterList = New List(Of FilterRule)
        For Each e As XmlElement In doc.DocumentElement.SelectNodes("FilterRule")
            Add(New FilterRule(e))
        Next
    End Sub
    Public Shared Function LoadFile(ByVal filename As String) As FilterList
        Dim doc As New XmlDocument
        doc.Load(filename)
        Return New FilterList(doc)
    End Function
    Public Function ToXML() As String
        Dim s As String = " <FilterList Name=""" & Name & """>"
        For Each r As FilterRule In _FilterList
            s = s & r.ToXML
        Next
        s = s & "</FilterList>"

        Return s

    End Function

    Private _Name As String = ""
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Sub Add(ByVal r As FilterRule)
        _FilterList.Add(r)
    End Sub
    ''' <summary>
    ''' Both constructors create the list, so an empty list gives 0 here rather than reaching the
    ''' Nothing branch.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            If _FilterList Is Nothing Then
                Return 0
            Else
                Return _FilterList.Count
            End If
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal i As Integer) As FilterRule
        Get
            Return _FilterList(i)
        End Get
    End Property
    Public Sub Remove(ByVal i As Integer)
        _FilterList.RemoveAt(i)
    End Sub
End Class

Public Class FilterRule

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Enum.Parse is case-sensitive and throws if RuleType is missing or names no FilterRuleType
    ''' member; the element's inner text becomes DataValue.
    ''' </summary>
    Public Sub New(ByVal e As XmlElement)
        Me.DataName = e.GetAttribute("DataName")
        Me.DataCol = e.GetAttribute("DataColumn")
        Me.DataValue = e.InnerText
        Me.Rule = [Enum].Parse(_Rule.GetType, e.GetAttribute("RuleType"))
    End Sub

    ''' <summary>
    ''' Attribute values and text are HTML-encoded so quotes, ampersands and angle brackets survive
    ''' being read back by the XmlElement constructor; the space before the = in RuleType is legal
    ''' XML and still reads back as the RuleType attribute.
    ''' </summary>
    Public Function ToXML() As String
        Return _
          "<FilterRule" & _
          " DataName=""" & HttpUtility.HtmlAttributeEncode(Me.DataName) & """" & _
          " DataColumn=""" & HttpUtility.HtmlAttributeEncode(Me.DataCol) & """" & _
          " RuleType =""" & [Enum].GetName(_Rule.GetType, Me.Rule) & """" & _
          ">" & HttpUtility.HtmlEncode(Me.DataValue) & _
          "</FilterRule>"
    End Function

    Private _Custom As Boolean = False
    Public Property Custom() As Boolean
        Get
            Return _Custom
        End Get
        Set(ByVal value As Boolean)
            _Custom = value
        End Set
    End Property
    Private _DataName As String
    Public Property DataName() As String
        Get
            Return _DataName
        End Get
        Set(ByVal value As String)
            _DataName = value
        End Set
    End Property
    Private _DataCol As String
    Public Property DataCol() As String
        Get
            Return _DataCol
        End Get
        Set(ByVal value As String)
            _DataCol = value
        End Set
    End Property
    Private _Rule As FilterRuleType
    Public Property Rule() As FilterRuleType
        Get
            Return _Rule
        End Get
        Set(ByVal value As FilterRuleType)
            _Rule = value
        End Set
    End Property
    Private _DataValue As String
    Public Property DataValue() As String
        Get
            Return _DataValue
        End Get
        Set(ByVal value As String)
            _DataValue = value
        End Set
    End Property

    ''' <summary>
    ''' For RegEx rules the pattern itself is shown; rule types not listed, such as RegExError, give
    ''' "???".
    ''' </summary>
    Public ReadOnly Property DataDesc() As String
        Get
            Select Case _Rule
                Case FilterRuleType.RegEx
                    Return _DataValue
                Case FilterRuleType.Blank
                    Return "is blank."
                Case FilterRuleType.NotBlank
                    Return "is not blank."
                Case FilterRuleType.Contains
                    Return "contains '" & _DataValue & "'"
                Case FilterRuleType.Equals
                    Return "is '" & _DataValue & "'"
                Case FilterRuleType.CompareEqual
                    Return "is equal to " & _DataValue
                Case FilterRuleType.CompareNotEqual
                    Return "is not equal to " & _DataValue
                Case FilterRuleType.CompareLessThan
                    Return "is less than " & _DataValue
                Case FilterRuleType.CompareGreaterThan
                    Return "is greater than " & _DataValue
                Case Else
                    Return "???"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contains wraps the escaped value in a group, so a.b gives (a\.b), and Equals anchors it,
    ''' giving (^a\.b$). Blank gives (), which matches any string, and the other rule types give an
    ''' empty pattern.
    ''' </summary>
    Public ReadOnly Property RegEx() As String
        Get
            Dim r As String = ""
            Select Case _Rule
                Case FilterRuleType.RegEx
                    r = _DataValue
                Case FilterRuleType.Blank
                    r = "()"
                Case FilterRuleType.Contains
                    r = "(" & MakeRegExSafe(_DataValue) & ")"
                Case FilterRuleType.Equals
                    r = "(^" & MakeRegExSafe(_DataValue) & "$)"
                Case Else
                    r = ""
            End Select
            ' Reading the pattern clears the cached Regex so the next IsMatch compiles a fresh
            ' one; setting Rule or DataValue does not clear it, so an existing Regex stays in use
            ' until this property is read again.
            oRegEx = Nothing
            Return r
        End Get
    End Property
    Private oRegEx As Regex = Nothing
    ''' <summary>
    ''' Blank and NotBlank test length only, so s must not be Nothing. The compare rules use Val,
    ''' which reads the leading number of s, so "12kbps" gives 12 and a non-numeric string gives 0,
    ''' and compare it with DataValue converted to a number. RegExError gives True; any other rule
    ''' value gives False.
    ''' </summary>
    Public ReadOnly Property IsMatch(ByVal s As String) As Boolean
        Get
            Select Case Me.Rule
                Case FilterRuleType.Blank
                    Return s.Length = 0
                Case FilterRuleType.NotBlank
                    Return s.Length > 0
                Case FilterRuleType.CompareGreaterThan
                    Return Val(s) > DataValue
                Case FilterRuleType.CompareLessThan
                    Return Val(s) < DataValue
                Case FilterRuleType.CompareEqual
                    Return Val(s) = DataValue
                Case FilterRuleType.CompareNotEqual
                    Return Val(s) <> DataValue
                Case FilterRuleType.Equals
                    ' The Regex is compiled on the first call and reused afterwards; RegEx is read
                    ' inside the New call, before this field is assigned.
                    If oRegEx Is Nothing Then
                        oRegEx = New Regex(RegEx, RegexOptions.IgnoreCase)
                    End If
                    Return oRegEx.IsMatch(s)
                Case FilterRuleType.Contains
                    If oRegEx Is Nothing Then
                        oRegEx = New Regex(RegEx, RegexOptions.IgnoreCase)
                    End If
                    Return oRegEx.IsMatch(s)
                Case FilterRuleType.RegEx
                    If oRegEx Is Nothing Then
                        oRegEx = New Regex(RegEx, RegexOptions.IgnoreCase)
                    End If
                    Return oRegEx.IsMatch(s)
                Case FilterRuleType.RegExError
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Only a rule whose value is zero is checked; if its DataValue fails to compile, a message box
    ''' is shown and the rule becomes RegExError, so IsMatch then returns True instead of throwing.
    ''' </summary>
    Public Sub Validate()
        If _Rule = 0 Then
            Dim ok As Boolean = False
            Try
                Dim rex As New Regex(_DataValue, RegexOptions.IgnoreCase)
                ok = True
            Catch ex As Exception
                MsgBox("Error processing the regular expression:" & vbCrLf & vbCrLf & _DataValue, , "Regular Expression Error")
            End Try
            If ok = False Then
                _Rule = FilterRuleType.RegExError
            End If
        End If
    End Sub

    ''' <summary>
    ''' Backslashes are doubled first so the backslashes added by the later replacements are not
    ''' escaped again; a+b becomes a\+b.
    ''' </summary>
    Private Function MakeRegExSafe(ByVal val As String) As String
        Return _
          val.Replace("\", "\\").Replace(".", "\.").Replace("^", "\^").Replace("$", "\$") _
          .Replace("*", "\*").Replace("+", "\+").Replace("?", "\?").Replace("(", "\(") _
          .Replace("{", "\{").Replace("[", "\[").Replace("|", "\|").Replace("]", "\]") _
          .Replace("}", "\}").Replace(")", "\)")
    End Function
    Private Function SafeRegEx(ByVal value As String) As String
        Return value
    End Function
End Class
