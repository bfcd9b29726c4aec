''' <summary>
''' Holds shared autocomplete lists for artist, album and year entry. Artists and albums are added
''' one at a time without duplicates, while the year list is rebuilt whole.
''' </summary>
Module modCCD
    '[009]
    '[009] Combo Completion Dictionaries
    '[009]
    Public bDictionaryReady As Boolean = False
    Public ccdArtist As New AutoCompleteStringCollection
    Public ccdAlbum As New AutoCompleteStringCollection
    Public ccdYear As New AutoCompleteStringCollection

    Public Sub BuildDictionaryYear()
        ccdYear.Clear()
        If modCommon.bAutoYear = True Then
            ' Years are added only when the auto-year option is on; otherwise the list stays empty
            ' after the Clear.
            For i As Integer = 1900 To 2038 '[012]
                ccdYear.Add(i)
            Next
        End If
    End Sub

    Public Sub DictionaryArtistAdd(artist As String)
        If ccdArtist.Contains(artist) Then Exit Sub
        ccdArtist.Add(artist)
    End Sub

    Public Sub DictionaryAlbumAdd(album As String)
        If ccdAlbum.Contains(album) Then Exit Sub
        ccdAlbum.Add(album)
    End Sub

End Module
