' Keeps INI-style settings in memory as an XML tree of /sections/section[@name]/item[@key,@value]
' and can write that tree back to one file. The file constructor loads the file and falls back to
' an empty tree when the file is missing, unreadable or lacks a sections root. GetSetting and
' SaveSetting read and edit the tree in memory, quoting names through XPathLiteral. Nothing
' reaches disk until Commit is called.
Imports System.Xml

Public Class XMLINI
    ''' <summary>
    ''' The working tree; BuildXML replaces it wholesale, so any loaded content is discarded when a
    ''' rebuild happens.
    ''' </summary>
    Dim doc As XmlDocument = New XmlDocument()
    ''' <summary>
    ''' Target path for Commit; empty means the instance has nowhere to save.
    ''' </summary>
    Dim xmlfile As String
    ''works on a file
    Public Sub New(ByVal Filename As String)
        ' Starts as "file is usable" and is cleared when the file is absent or Load throws, which
        ' sends control to BuildXML.
        Dim needsbuild As Boolean = True
        Me.xmlfile = Filename
        If Not System.IO.File.Exists(Filename) Then
            needsbuild = False
        End If
        Try
            If (needsbuild) Then
                doc.Load(Filename)
            End If
        Catch ex As Exception
            needsbuild = False
        End Try
        If Not (needsbuild) Then
            BuildXML()
        End If
        ' A file that parses but has no sections root is also replaced by an empty tree, so later
        ' queries have a root to append to.
        If (needsbuild AndAlso doc.SelectSingleNode("/sections") Is Nothing) Then
            BuildXML()
        End If
    End Sub
    ''' <summary>
    ''' Creates a fresh document holding a UTF-16 declaration and an empty sections element, the
    ''' root every XPath in this class starts from.
    ''' </summary>
    Private Sub BuildXML()
        Dim xmlsec As XmlElement
        Dim xmldec As XmlDeclaration
        doc = New XmlDocument()
        Dim encoding As String = "UTF-16"
        xmldec = doc.CreateXmlDeclaration("1.0", encoding, Nothing)
        doc.AppendChild(xmldec)
        xmlsec = doc.CreateElement("sections")
        doc.AppendChild(xmlsec)
    End Sub
    Public Sub New()
        xmlfile = ""
        BuildXML()
    End Sub
    ''tries to write to the file
    Public Function Commit() As Boolean
        ' Instances from the parameterless constructor get False without touching disk; otherwise
        ' True is returned once Save finishes, and any exception from Save reaches the caller.
        If xmlfile = "" Then Return False
        doc.Save(xmlfile)
        Return True
    End Function
    ''' <summary>
    ''' Looks up the item by section name and key; a missing section or key yields DefaultValue.
    ''' </summary>
    Public Function GetSetting(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
        Try
            ' An item without a value attribute makes this fail, and "" is returned instead of
            ' DefaultValue.
            Dim selnode As XmlNode = doc.SelectSingleNode("/sections/section[@name=" & XPathLiteral(Section) & "]/item[@key=" & XPathLiteral(Key) & "]")
            If selnode Is Nothing Then
                Return DefaultValue
            Else
                Return selnode.Attributes("value").Value
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Function GetSetting(ByVal Index As String, ByVal DefaultValue As String) As String
        ' Index has the form Section/Key; without a slash the result is an empty string rather
        ' than DefaultValue.
        If Not Index.Contains("/") Then Return ""
        Dim Split = Index.Split("/")
        Dim section As String = CStr(Split(0))
        ' Only the first two parts are used, so Audio/Volume/extra reads section Audio, key
        ' Volume.
        Dim key As String = CStr(Split(1))
        Try
            Dim selnode As XmlNode = doc.SelectSingleNode("/sections/section[@name=" & XPathLiteral(section) & "]/item[@key=" & XPathLiteral(key) & "]")
            If selnode Is Nothing Then
                Return DefaultValue
            Else
                Return selnode.Attributes("value").Value
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Sub SaveSetting(ByVal Section As String, ByVal Key As String, ByVal NewValue As String)
        Try
            ' Any exception below is swallowed, so a failed save gives no signal to the caller.
            Dim newsection As XmlNode = doc.SelectSingleNode("/sections/section[@name=" & XPathLiteral(Section) & "]")
            If newsection Is Nothing Then
                newsection = doc.SelectSingleNode("/sections")
                Dim addsection As XmlNode = doc.CreateElement("section")
                Dim sectName As XmlAttribute = doc.CreateAttribute("name")
                sectName.Value = Section
                addsection.Attributes.Append(sectName)
                newsection.AppendChild(addsection)
                ' Re-selects the section just appended so newsection points at the element that
                ' will receive the item.
                newsection = doc.SelectSingleNode("/sections/section[@name=" & XPathLiteral(Section) & "]")
            End If
            Dim sel As XmlNode = doc.SelectSingleNode("/sections/section[@name=" & XPathLiteral(Section) & "]/item[@key=" & XPathLiteral(Key) & "]")
            If sel Is Nothing Then
                Dim item As XmlNode = doc.CreateElement("item")
                Dim keyAttr As XmlAttribute = doc.CreateAttribute("key")
                keyAttr.Value = Key
                item.Attributes.Append(keyAttr)
                keyAttr = doc.CreateAttribute("value")
                keyAttr.Value = NewValue
                item.Attributes.Append(keyAttr)
                newsection.AppendChild(item)
            Else
                ' An existing item lacking a value attribute gets one added first, so the
                ' assignment never hits a null attribute.
                If sel.Attributes("value") Is Nothing Then sel.Attributes.Append(doc.CreateAttribute("value"))
                sel.Attributes("value").Value = NewValue
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Turns a string into an XPath literal: single quotes if it has none, else double quotes if it
    ''' has none, else a concat of pieces.
    ''' </summary>
    Private Shared Function XPathLiteral(ByVal s As String) As String
        If Not s.Contains("'") Then Return "'" & s & "'"
        If Not s.Contains("""") Then Return """" & s & """"
        ' For a'b"c this yields concat('a',"'",'b"c'), each single quote becoming its own
        ' double-quoted piece.
        Return "concat('" & s.Replace("'", "',""'"",'") & "')"
    End Function
End Class
