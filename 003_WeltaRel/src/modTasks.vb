''' <summary>
''' Helper tasks for a grid of media files. Each row names a file by FilePath and FileName and
''' carries its database ID, a Valid flag (0 present, 1 missing) and the stamp of its last tag read.
''' TaskValidateRow and TaskReadTag check the file on disk and record validity through
''' dbSaveFileValid. TaskReadTag reads ID3 tags only when forced or when the file's modified time
''' differs from the stored stamp, saving them to the database and optionally to the row. The rest
''' sets grid row heights and scrollbar opacity from a registry option, saves boolean options, and
''' cleans file names.
''' </summary>
Module modTasks

    ''' <summary>
    ''' Replaced by each TaskReadTag call that reads a tag.
    ''' </summary>
    Private m_tag As ID3Tag

    Public Enum ScanResult
        OK = 0
        Skipped = 1
        Broken = 2
    End Enum

    ''' <summary>
    ''' The database is written only when the flag changes: a found file with a nonzero flag is
    ''' reset to 0, and a missing file whose flag reads "0" is set to 1. The row's own cells are
    ''' left unchanged.
    ''' </summary>
    Public Function TaskValidateRow(ByVal row As TenTec.Windows.iGridLib.iGRow) As Boolean
        ' check to see if the file referred to by the row is still present and valid
        Dim FSO As New clsFile
        FSO.Path = row.Cells("FilePath").Text
        FSO.Name = row.Cells("FileName").Text

        Dim fi As New System.IO.FileInfo(FSO.FullPath)
        FSO.Found = fi.Exists

        If FSO.Found Then
            If row.Cells("Valid").Value > 0 Then
                ' Set as OK
                dbSaveFileValid(row.Cells("ID").Text, 0)
            End If
        ElseIf row.Cells("Valid").Text = "0" Then
            ' Set as broken
            dbSaveFileValid(row.Cells("ID").Text, 1)
        End If

        Return FSO.Valid <> 0
    End Function

    ''' <summary>
    ''' Returns Broken when the file is missing, Skipped when ForceScan is False and the stamps
    ''' match, otherwise OK after saving the tag. LiveRowUpdate decides whether the row's cells are
    ''' updated as well as the database.
    ''' </summary>
    Public Function TaskReadTag(ByVal row As TenTec.Windows.iGridLib.iGRow, ByVal ForceScan As Boolean, ByVal AnalyzeLength As Boolean, ByVal LiveRowUpdate As Boolean) As Int32
        ' Read an ID3 tag
        Dim ret As Int32 = ScanResult.OK ' OK
        Dim proceed As Boolean = False
        Dim sTagStamp As String, sFSOStamp As String
        Dim FSO As New clsFile

        Dim tag As New modCommon.MediaFileTag
        Dim sStamp As DateTime
        Dim dtFSOStamp As DateTime, dtTagStamp As DateTime
        Dim dtNow As DateTime = Now()

        FSO.Path = row.Cells("FilePath").Text
        FSO.Name = row.Cells("FileName").Text

        Dim fi As New System.IO.FileInfo(FSO.FullPath)

        FSO.Found = fi.Exists
        If FSO.Found Then
            FSO.GetFSO(fi)
            ' File is found
            If row.Cells("Valid").Text <> "0" Then
                ' Set as OK
                If LiveRowUpdate Then
                    row.Cells("Valid").Value = 0
                End If
                dbSaveFileValid(row.Cells("ID").Value, 0)
            End If
            dtFSOStamp = FSO.dtModified

            If ForceScan Then
                proceed = True
            Else
                 ' Check Stamp
                If row.Cells("tag_stamp").Text = "" Then
                    ' With no stored stamp the current time is used, which almost always differs
                    ' from the file's modified time, so the file is read.
                    dtTagStamp = Now
                Else
                    Select Case PooledConnection.DatabaseType()
                        Case DatabaseTypeEnum.SQLite
                            ' For SQLite the stored stamp is a tick count and is converted back to
                            ' a DateTime; other databases return a date value.
                            dtTagStamp = New DateTime(row.Cells("tag_stamp").Value)
                        Case Else
                            dtTagStamp = row.Cells("tag_stamp").Value
                    End Select
                End If
                ' The stamps are compared as DateTime.ToString text, so fractions of a second are
                ' ignored and the format follows the current culture.
                sTagStamp = dtTagStamp.ToString
                sFSOStamp = dtFSOStamp.ToString
                If sTagStamp = sFSOStamp Then
                    proceed = False
                Else
                    proceed = True
                End If
            End If
            If proceed Then
                ' Read the ID3 stuff
                tag.Tag = "None"
                tag.Stamp = dtNow
                tag.Title = ""
                tag.Artist = ""
                tag.Album = ""
                tag.Comment = ""
                tag.Genre = ""
                tag.Track = ""
                tag.Year = ""
                tag.BPM = ""
                tag.BitRate = ""
                tag.Channels = ""
                tag.Encoder = ""
                tag.FileFormat = ""
                tag.FileLength = 0

                m_tag = New ID3Tag(FSO.FullPath)

                tag.FileFormat = m_tag.GetFormat

                ' Then read whichever format we need.
                If m_tag.m_id3v2 Then
                    With m_tag

                        tag.Tag = "id3v" & .m_id3v2ver
                        tag.Title = .Items("id3v2Title")
                        tag.Artist = .Items("id3v2Artist")
                        tag.Album = .Items("id3v2Album")
                        tag.Comment = .Items("id3v2Comments")
                        tag.Genre = .Items("id3v2Genre")
                        tag.Track = .Items("id3v2Track")
                        tag.Year = .Items("id3v2Year")
                        tag.BPM = .Items("id3v2Tempo")
                        tag.Encoder = .Items("id3v2TSSE")
                    End With
                End If
                ' Version 1 fields are read only when no version 2 tag was found, so a v2 tag wins
                ' when both exist.
                If (m_tag.m_id3v2 = False) AndAlso m_tag.m_id3v1 Then
                    With m_tag

                        tag.Tag = "id3v" & .m_id3v1ver
                        tag.Title = .Items("id3v1Title")
                        tag.Artist = .Items("id3v1Artist")
                        tag.Album = .Items("id3v1Album")
                        tag.Comment = .Items("id3v1Comments")
                        tag.Genre = .Items("id3v1Genre")
                        tag.Track = .Items("id3v1Track")
                        tag.Year = .Items("id3v1Year")
                    End With
                End If

                tag.FileFormat = m_tag.GetFormat

                ' Bit rate and channels are taken from the v2 item names for every file; an
                ' exception is swallowed and leaves them blank.
                Try
                    tag.BitRate = m_tag.Items("id3v2BitRate")
                    tag.Channels = m_tag.Items("id3v2Channels")
                Catch ex As Exception
                End Try

                ' The saved stamp is the file's modified time, not the scan time, so later
                ' unforced scans find equal stamps and skip the file until it changes.
                sStamp = dtFSOStamp

                tag.Stamp = sStamp

                ' Without AnalyzeLength, FileLength stays 0 and the length is not saved
                ' separately.
                If AnalyzeLength Then
                    tag.FileLength = m_tag.GetDuration
                End If

                ' Now update the DB
                dbSaveFileTag(row.Cells("ID").Value, tag)
                If AnalyzeLength Then
                    dbSaveFileLength(row.Cells("ID").Value, tag)
                End If
                If LiveRowUpdate Then
                    With row
                        .Cells("tag_type").Value = tag.Tag
                        .Cells("tag_Stamp").Value = tag.Stamp
                        .Cells("tag_title").Value = tag.Title
                        .Cells("tag_artist").Value = tag.Artist
                        .Cells("tag_album").Value = tag.Album
                        .Cells("tag_comment").Value = tag.Comment
                        .Cells("tag_genre").Value = tag.Genre
                        .Cells("tag_track").Value = tag.Track
                        .Cells("tag_year").Value = tag.Year
                        .Cells("tag_bpm").Value = tag.BPM
                        .Cells("bitrate").Value = tag.BitRate
                        .Cells("channels").Value = tag.Channels
                        .Cells("tag_encoder").Value = tag.Encoder
                        .Cells("fileformat").Value = tag.FileFormat
                        .Cells("filelength").Value = tag.FileLength
                    End With
                End If
            Else
                ' Skip this one
                ret = ScanResult.Skipped
            End If
        Else
            ' file not found
            ret = ScanResult.Broken
            ' A missing file is marked broken in both the row and the database on every call,
            ' whatever LiveRowUpdate or the current flag.
            row.Cells("Valid").Value = 1
            dbSaveFileValid(row.Cells("ID").Value, 1)
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Layout is resumed in Finally so an exception while resizing cannot leave the grid suspended;
    ''' the scrollbar opacity is reapplied afterwards.
    ''' </summary>
    Public Sub FixGridFont(ByVal myGrid As TenTec.Windows.iGridLib.iGrid)
        myGrid.SuspendLayout()
        Try
            myGrid.DefaultRow.Height = myGrid.GetPreferredRowHeight(True, True)
            myGrid.DefaultAutoGroupRow.Height = myGrid.DefaultRow.Height
            For Each r As TenTec.Windows.iGridLib.iGRow In myGrid.Rows
                r.Height = myGrid.DefaultRow.Height
            Next
        Finally
            myGrid.ResumeLayout()
        End Try
        FixGridAlpha(myGrid)
    End Sub

    Public Sub FixGridAlpha(ByVal myGrid As TenTec.Windows.iGridLib.iGrid)
        ' The setting is a transparency percentage, so 30 gives an opacity of 0.7 and 0 gives 1.0.
        myGrid.ScrollBarSettings.Opacity = (100 - GetScrollAlpha()) / 100
    End Sub

    Public Function GetScrollAlpha() As Integer
        Dim x As Integer = Val(modReg.fnGetRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", "ScrollAlpha", "0"))
        ' Values outside 0 to 100 fall back to 0 rather than to the nearest limit, so 150 gives
        ' full opacity; a non-numeric value also yields 0 through Val.
        If x > 100 Then x = 0
        If x < 0 Then x = 0
        Return x
    End Function

    Public Function BuildFullPath(ByVal sPath As String, ByVal sFile As String) As String

        ' A separator is added only when missing, so music and music\ both give music\song.mp3 for
        ' song.mp3.
        If Not sPath.EndsWith(IO.Path.DirectorySeparatorChar) Then sPath = sPath & IO.Path.DirectorySeparatorChar
        Return sPath & sFile

    End Function

    Public Sub SaveOption(ByVal sOption As String, ByVal bValue As Boolean)
        Dim sVal As String
        If bValue Then
            sVal = "1"
        Else
            sVal = "0"
        End If
        ' Booleans are stored as "1" or "0" under the AMPS4 options key, while SaveOptionMM writes
        ' the WeltaRel key instead.
        modReg.fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", sOption, sVal)
    End Sub

    Public Sub SaveOptionMM(ByVal sOption As String, ByVal bValue As Boolean)
        Dim sVal As String
        If bValue Then
            sVal = "1"
        Else
            sVal = "0"
        End If
        modReg.fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\Options", sOption, sVal)
    End Sub

    ''' <summary>
    ''' Drops the last four characters, removing a dot and three-letter extension such as .mp3, then
    ''' everything up to the last separator, so dir\song.mp3 gives song. Remove throws on a string
    ''' shorter than four characters.
    ''' </summary>
    Public Function TrimFSOName(ByVal fullpath As String) As String
        Dim sAns As String = fullpath
        sAns = sAns.Remove(sAns.Length - 4)
        sAns = sAns.Remove(0, sAns.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
        Return sAns
    End Function
    ''' <summary>
    ''' Runs of hyphens collapse to one only when the first "--" starts at index 2 or later, so
    ''' ab---c becomes ab-c while a--b keeps its pair. After the listed characters are removed, the
    ''' text is cut to 99 characters before leading and trailing hyphens and dots are trimmed, so
    ''' the result can be shorter than 99.
    ''' </summary>
    Public Function SafeFileName(ByVal nom As String) As String
        Dim safe As String = nom.Trim
        If safe.IndexOf("--") > 1 Then
            Do While safe.IndexOf("--") > -1
                safe = safe.Replace("--", "-")
            Loop
        End If
        safe = safe.Replace("*", "")
        safe = safe.Replace("|", "")
        safe = safe.Replace("/", "")
        safe = safe.Replace("\", "")
        safe = safe.Replace(":", "")
        safe = safe.Replace("""", "")
        safe = safe.Replace("<", "")
        safe = safe.Replace(">", "")
        safe = safe.Replace("?", "")
        If safe.Length > 99 Then safe = safe.Substring(0, 99)
        Dim c() As Char = {"-", "."}
        safe = safe.TrimStart(c)
        safe = safe.TrimEnd(c)
        Return safe
    End Function

End Module
