Imports TagLib

''' <summary>
''' The ID3 tags and audio properties of one file, read and written through TagLibSharp.
''' Items(name) reads a value by its item name ("id3v2Title", "id3v1Artist", "id3v2BitRate", ...);
''' Item(name) = value sets an ID3v2 value, which DoSaveID3v2 writes to the file. A file that
''' cannot be read gives no tags and empty items.
''' </summary>
Public Class ID3Tag
    Public m_id3v1 As Boolean
    Public m_id3v2 As Boolean
    ''' <summary>
    ''' "1", or "1.1" when the ID3v1 tag holds a track number.
    ''' </summary>
    Public m_id3v1ver As String = ""
    ''' <summary>
    ''' "2.3" or "2.4".
    ''' </summary>
    Public m_id3v2ver As String = ""

    Private m_file As TagLib.File
    Private m_v1 As TagLib.Id3v1.Tag
    Private m_v2 As TagLib.Id3v2.Tag

    Public Sub New(ByVal sPath As String)
        Try
            m_file = TagLib.File.Create(sPath)
        Catch ex As Exception
            Return
        End Try
        m_v1 = m_file.GetTag(TagTypes.Id3v1, False)
        m_v2 = m_file.GetTag(TagTypes.Id3v2, False)
        m_id3v1 = m_v1 IsNot Nothing
        m_id3v2 = m_v2 IsNot Nothing
        If m_id3v1 Then m_id3v1ver = If(m_v1.Track > 0, "1.1", "1")
        If m_id3v2 Then m_id3v2ver = "2." & m_v2.Version
    End Sub

    ''' <summary>
    ''' The ID3v2 frame that holds an item; Genre, Year and Comments go through TagLib's own
    ''' conversions.
    ''' </summary>
    Private Function FrameOf(ByVal sItem As String) As String
        Select Case sItem
            Case "Title" : Return "TIT2"
            Case "Artist" : Return "TPE1"
            Case "Album" : Return "TALB"
            Case "Track" : Return "TRCK"
            Case "Tempo" : Return "TBPM"
            Case "TSSE" : Return "TSSE"
        End Select
        Return ""
    End Function

    Public ReadOnly Property Items(ByVal sName As String) As String
        Get
            If m_file Is Nothing Then Return ""
            Select Case sName
                Case "id3v2BitRate" : Return CStr(m_file.Properties.AudioBitrate)
                Case "id3v2Channels" : Return CStr(m_file.Properties.AudioChannels)
            End Select
            Dim t As TagLib.Tag = If(sName.StartsWith("id3v1"), CType(m_v1, TagLib.Tag), m_v2)
            If t Is Nothing Then Return ""
            Dim sItem As String = sName.Substring(5)
            Select Case sItem
                Case "Genre" : Return t.JoinedGenres
                Case "Comments" : Return t.Comment
                Case "Year" : Return If(t.Year = 0, "", CStr(t.Year))
            End Select
            If t Is m_v1 Then
                Select Case sItem
                    Case "Title" : Return t.Title
                    Case "Artist" : Return t.JoinedPerformers
                    Case "Album" : Return t.Album
                    Case "Track" : Return If(t.Track = 0, "", CStr(t.Track))
                End Select
            ElseIf FrameOf(sItem) <> "" Then
                Return m_v2.GetTextAsString(ByteVector.FromString(FrameOf(sItem), StringType.Latin1))
            End If
            Throw New ArgumentException("Unknown tag item " & sName)
        End Get
    End Property

    Public WriteOnly Property Item(ByVal sName As String) As String
        Set(ByVal value As String)
            If m_file Is Nothing Then Return
            If m_v2 Is Nothing Then m_v2 = m_file.GetTag(TagTypes.Id3v2, True)
            Dim sItem As String = sName.Substring(5)
            If Not sName.StartsWith("id3v2") Then sItem = ""
            Select Case sItem
                Case "Genre" : m_v2.Genres = New String() {value}
                Case "Comments" : m_v2.Comment = value
                Case "Year" : m_v2.Year = CUInt(Val(value))
                Case Else
                    If FrameOf(sItem) = "" Then Throw New ArgumentException("Unknown tag item " & sName)
                    m_v2.SetTextFrame(ByteVector.FromString(FrameOf(sItem), StringType.Latin1), value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' The format's name as AudioFormatToText gives it, e.g. "MP3"; "Not found" when the file could
    ''' not be read.
    ''' </summary>
    Public Function GetFormat() As String
        If m_file Is Nothing Then Return AudioFormatToText(-1)
        If TypeOf m_file Is TagLib.Mpeg.AudioFile Then Return AudioFormatToText(1)
        If TypeOf m_file Is TagLib.Asf.File Then Return AudioFormatToText(2)
        If TypeOf m_file Is TagLib.Ape.File Then Return AudioFormatToText(3)
        If TypeOf m_file Is TagLib.Flac.File Then Return AudioFormatToText(4)
        If TypeOf m_file Is TagLib.Riff.File Then Return AudioFormatToText(5)
        If TypeOf m_file Is TagLib.Ogg.File Then Return AudioFormatToText(6)
        If TypeOf m_file Is TagLib.MusePack.File Then Return AudioFormatToText(7)
        If TypeOf m_file Is TagLib.Aac.File Then Return AudioFormatToText(8)
        If TypeOf m_file Is TagLib.Mpeg4.File Then Return AudioFormatToText(9)
        Return AudioFormatToText(0)
    End Function

    ''' <summary>
    ''' The play length in whole seconds.
    ''' </summary>
    Public Function GetDuration() As Long
        If m_file Is Nothing Then Return 0
        Return CLng(Math.Floor(m_file.Properties.Duration.TotalSeconds))
    End Function

    ''' <summary>
    ''' Writes the tags, with the values set through Item, to the file.
    ''' </summary>
    Public Sub DoSaveID3v2()
        If m_file Is Nothing Then Return
        m_file.Save()
    End Sub
End Class
