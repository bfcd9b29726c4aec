' Creates the empty MyMedia schema, a single table of media file records with their tag fields,
' either in a Jet database through OLE DB or in a SQLite file. The two routines are independent
' and take only the file path, and the caller picks the one that fits the engine in use. Each runs
' its statements in a fixed order, table first and then indexes, because an index cannot be built
' on a missing table.
Option Explicit On
Imports System.Data.OleDb

Module modDataAccess

    Public Sub DoMakeAccessTables(ByVal sPath As String)
        Dim cmd As New OleDbCommand
        Dim ad As Object = New OleDbConnection("Provider=Microsoft.Jet.OleDb.4.0;data source=" & sPath & "")
        Dim strSQL As String

        strSQL = ""
        strSQL = strSQL & "CREATE TABLE MyMedia([ID] COUNTER,[Valid] smallint, [FilePath] longtext,[FileName] text(255),[FileExt] text(6),"
        strSQL = strSQL & "[Catalog] text(50), [Created] smallDatetime,[Modified] smallDatetime,[FileSize] long,[Filelength] long,[FileFormat] text(100),"
        strSQL = strSQL & "[Bitrate] text(10),[Channels] text(100),[tag_Stamp] smallDatetime,[tag_Type] text(25),[tag_Title] text(255),[tag_Artist] text(255),[tag_Album] text(255),[tag_Track] text(255),[tag_Year] text(255),"
        strSQL = strSQL & "[tag_Genre] text(255),[tag_BPM] double,[tag_Comment]  memo, [tag_Encoder] text(255))"

        cmd = New OleDbCommand(strSQL, ad)
        ' Open sits outside the Try, so a failed open throws straight to the caller with nothing
        ' to close. Once it is open, Finally closes the connection even when a statement fails.
        ad.Open()
        ' The statements are not in a transaction, so an error partway through leaves the table
        ' without some of its indexes, and the exception still reaches the caller.
        Try
            Dim cmd2 As New OleDbCommand(strSQL, ad)
            cmd2.ExecuteNonQuery()

            ' WITH PRIMARY makes the COUNTER column ID the primary key.
            strSQL = "CREATE UNIQUE INDEX idindex ON myMedia(ID) WITH PRIMARY"
            cmd2 = New OleDbCommand(strSQL, ad)
            cmd2.ExecuteNonQuery()

            strSQL = "CREATE INDEX FilePathIndex ON MyMedia(FilePath)"
            cmd2 = New OleDbCommand(strSQL, ad)
            cmd2.ExecuteNonQuery()

            strSQL = "CREATE INDEX FileNameIndex ON MyMedia(FileName)"
            cmd2 = New OleDbCommand(strSQL, ad)
            cmd2.ExecuteNonQuery()

        Finally
            ad.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the MyMedia table and its indexes in the SQLite database at sPath, making the file if
    ''' it is missing. The columns are those of the Jet table; dates are kept as DateTime ticks. Fails
    ''' if MyMedia already exists.
    ''' </summary>
    Public Sub DoMakeSQLITETables(ByVal sPath As String)
        Using ad As New Microsoft.Data.Sqlite.SqliteConnection("Data Source=" & sPath)
            ad.Open()
            Dim cmd2 As IDbCommand = ad.CreateCommand()
            ' No separate ID index is made here, since an INTEGER PRIMARY KEY column is already
            ' the row key. The single command object is reused, with only its CommandText swapped
            ' on each pass.
            For Each strSQL As String In New String() { _
                "CREATE TABLE MyMedia([ID] INTEGER PRIMARY KEY AUTOINCREMENT,[Valid] smallint,[FilePath] text,[FileName] text,[FileExt] text," & _
                "[Catalog] text,[Created] integer,[Modified] integer,[FileSize] integer,[FileLength] integer,[FileFormat] text," & _
                "[Bitrate] text,[Channels] text,[tag_Stamp] integer,[tag_Type] text,[tag_Title] text,[tag_Artist] text,[tag_Album] text,[tag_Track] text,[tag_Year] text," & _
                "[tag_Genre] text,[tag_BPM] double,[tag_Comment] text,[tag_Encoder] text)", _
                "CREATE INDEX FilePathIndex ON MyMedia(FilePath)", _
                "CREATE INDEX FileNameIndex ON MyMedia(FileName)"}
                cmd2.CommandText = strSQL
                cmd2.ExecuteNonQuery()
            Next
        End Using
    End Sub

End Module
