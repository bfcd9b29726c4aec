''' <summary>
''' The details of an MP3 file: the file details of frmFI_any, then the ID3v1 and ID3v2 tags.
''' </summary>
Public Class frmFI_mp3
    Inherits frmFI_any

    Public Overrides Sub ReadFile()
        MyBase.ReadFile()
        Dim tag As New ID3Tag(myPath)
        If tag.m_id3v2 Then
            AddInfo("Tag", "id3v" & tag.m_id3v2ver)
            For Each sItem As String In New String() {"Title", "Artist", "Album", "Year", "Genre", "Track", "Comments", "Tempo", "TSSE"}
                AddInfo(sItem, tag.Items("id3v2" & sItem))
            Next
        End If
        If tag.m_id3v1 Then
            AddInfo("Tag", "id3v" & tag.m_id3v1ver)
            For Each sItem As String In New String() {"Title", "Artist", "Album", "Year", "Genre", "Track", "Comments"}
                AddInfo(sItem, tag.Items("id3v1" & sItem))
            Next
        End If
        If Not (tag.m_id3v1 Or tag.m_id3v2) Then AddInfo("Tag", "None")
    End Sub
End Class
