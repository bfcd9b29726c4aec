' Keeps the MyMedia table of media files: it adds or refreshes one row per file, writes tag data,
' file length and a Valid flag by row ID, counts and deletes rows, and fills a grid from the
' table. Most public entry points read PooledConnection.DatabaseType and hand off to a variant for
' MS Access (OleDb types), MS SQL (SqlDbType, with adds done by a stored procedure) or SQLite
' (dates stored as ticks). Each helper takes a pooled connection from PooledConnection.MakeNew,
' builds a parameterised command on it and then releases it. Existence checks and ID lookups
' compare path, name and the lower-cased extension, the form the insert paths store.
' TransactionBegin and TransactionEnd bracket a batch of writes, and only SQLite gets a real
' transaction from them.
Option Strict Off
Option Explicit On

Imports System.Web
Imports SharpLibrary.Data
Imports VB = Microsoft.VisualBasic

Module DBStuff

    Public Sub UpdateDB(ByVal ID As Integer, ByVal ColumnName As String, ByVal Value As String)

        Dim vType As Object = SqlDbType.NVarChar
        If PooledConnection.DatabaseType = Enums.DatabaseTypeEnum.MSAccess Then vType = OleDb.OleDbType.VarChar
        Dim sSQL As String = "Update MyMedia set " & ColumnName & "=@p1 where ID=" & ID
        PooledConnection.ExecuteUpdate(sSQL, Value, vType)

    End Sub

    ''' <summary>
    ''' Empties MyMedia and restarts ID numbering, so the next file added gets ID 1 again. Each
    ''' database needs its own way to reset its auto-number.
    ''' </summary>
    Public Sub DoPurgeData()

        PooledConnection.ExecuteUpdate("DELETE From MyMedia")

        If PooledConnection.DatabaseType = Enums.DatabaseTypeEnum.MSSQL Then
            ' Reseeding to 0 on a table that has held rows makes the next identity value 0 + 1 =
            ' 1.
            PooledConnection.ExecuteUpdate("DBCC CHECKIDENT(MyMedia, RESEED, 0)")
        End If

        If PooledConnection.DatabaseType = Enums.DatabaseTypeEnum.MSAccess Then
            ' For Access, the id column is redefined as a counter that starts at 1 and steps by 1.
            PooledConnection.ExecuteUpdate("ALTER TABLE myMedia ALTER COLUMN id COUNTER(1,1)")
        End If

        If PooledConnection.DatabaseType = Enums.DatabaseTypeEnum.SQLite Then
            ' SQLite drops the whole table instead. All pooled connections are released and the
            ' database is closed before DoMakeSQLITETables rebuilds the tables in the file whose
            ' path is read from a registry value under HKEY_LOCAL_MACHINE. MakeNew then opens it
            ' again.
            PooledConnection.ExecuteUpdate("DROP TABLE MyMedia")
            PooledConnection.ReleaseAll()
            PooledConnection.CloseDatabase()
            DoMakeSQLITETables(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "SQLitePath", ""))
            PooledConnection.MakeNew()
        End If

    End Sub

    Public Sub DoPurgeInvalidTracks()
        ' Inserts set Valid to 0, so this deletes only rows that were later given a positive Valid
        ' through dbSaveFileValid or dbSaveFileInfo.
        PooledConnection.ExecuteUpdate("DELETE From MyMedia WHERE Valid > 0")
    End Sub

    ''' <summary>
    ''' Fills the grid with every MyMedia row, sorted by FileName. The column order in the select is
    ''' the order the grid receives.
    ''' </summary>
    Public Sub FillGridFromDB(ByVal grid As TenTec.Windows.iGridLib.iGrid)

        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Try
            Dim myCmd As System.Data.IDbCommand = con.GetCommand
            myCmd.CommandText = "Select ID, Valid, FilePath, FileName, FileExt, Created, Modified, FileSize, FileLength, FileFormat, BitRate, Channels, tag_Stamp, tag_Type, tag_Title, tag_Artist, tag_Album, tag_Track, tag_Year, tag_Genre, tag_BPM, tag_Comment, tag_Encoder " & _
            "  FROM MyMedia ORDER BY FileName"

            ' The grid runs the command itself. The Finally then returns the connection to the
            ' pool even if filling throws.
            grid.FillWithData(myCmd, True)
        Finally
            con.Release()
        End Try

    End Sub

    ''' <summary>
    ''' Picks the add-or-refresh routine for the active database. A DatabaseType outside the three
    ''' cases matches nothing, and the function returns Integer's default of 0. The meaning of the
    ''' result differs by database; see each variant.
    ''' </summary>
    Public Function AddRow(myFile As clsFile) As Integer

        Select Case PooledConnection.DatabaseType
            Case Enums.DatabaseTypeEnum.MSAccess : Return AddRowAccess(myFile)
            Case Enums.DatabaseTypeEnum.MSSQL : Return AddRowSQL(myFile)
            Case Enums.DatabaseTypeEnum.SQLite : Return AddRowSQLite(myFile)
        End Select

    End Function

    ''' <summary>
    ''' Dispatches the row count in the same way. Only the Access variant catches errors and turns
    ''' them into -1. The other two let exceptions reach the caller.
    ''' </summary>
    Public Function GetTotalRowCount() As Integer

        Select Case PooledConnection.DatabaseType
            Case Enums.DatabaseTypeEnum.MSAccess : Return GetTotalRowsAccess()
            Case Enums.DatabaseTypeEnum.MSSQL : Return GetTotalRowsSQL()
            Case Enums.DatabaseTypeEnum.SQLite : Return GetTotalRowsSQLite()
        End Select

    End Function

    Private Function GetTotalRowsAccess() As Integer

        Dim myCon As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew()
        Try
            Dim oCmd = myCon.GetCommand

            oCmd.commandtext = "select count(*) from MyMedia"
            ' count(*) comes back as an Object, and Option Strict Off lets it convert to Integer
            ' on return. A failure gives -1, which callers can tell apart from an empty table (0).
            Return oCmd.ExecuteScalar


        Catch
            Return -1
        Finally
            myCon.Release()
        End Try


    End Function

    Private Function GetTotalRowsSQL() As Integer

        Dim myCon As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew()
        Try
            Dim oCmd = myCon.GetCommand

            oCmd.commandtext = "select count(*) from MyMedia"
            ' No Catch here, so a failing query throws after the Finally has released the
            ' connection.
            Return oCmd.ExecuteScalar
        Finally
            myCon.Release()
        End Try


    End Function

    Private Function ExistsAccess(ByVal myFSO As clsFile) As Boolean

        Dim myCon As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew()
        Try
            Dim myCmd = myCon.GetCommand
            myCmd.commandtext = "select count(*) from MyMedia where FilePath=@p1 and FileName=@p2 and FileExt=@p3"
            myCmd.Parameters.Add("@p1", OleDb.OleDbType.VarChar).Value = myFSO.Path
            myCmd.Parameters.Add("@p2", OleDb.OleDbType.VarChar).Value = myFSO.Name
            myCmd.Parameters.Add("@p3", OleDb.OleDbType.VarChar).Value = VB.LCase(myFSO.ext)

            ' Any count above zero counts as existing, so a file stored twice still answers True.
            Return 0 < CInt(myCmd.ExecuteScalar)
        Finally
            myCon.Release()
        End Try
    End Function

    ''' <summary>
    ''' Looks the file up first with ExistsAccess, which uses its own pooled connection. It then
    ''' either refreshes dates and size on the matching row or inserts a new row, binding the same
    ''' six values either way.
    ''' </summary>
    Public Function AddRowAccess(ByVal myFSO As clsFile) As Integer

        Dim myCon As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew()
        Try
            Dim myCmd = myCon.GetCommand
            Dim bUpdate As Boolean = ExistsAccess(myFSO)
            If bUpdate Then
                myCmd.commandtext = "update MyMedia set Created=@p3, Modified=@p4, FileSize=@p5 where FilePath=@p1 and FileName=@p2 and FileExt=@p6"
            Else
                ' New rows start with Valid 0, which keeps them out of DoPurgeInvalidTracks.
                myCmd.commandtext = "insert into MyMedia (FilePath, FileName, Created, Modified, FileSize, FileExt, Valid) Values (@p1,@p2,@p3,@p4,@p5,@p6,0)"
            End If


            ' Added in the order @p1 to @p6, which is already the insert's placeholder order. Only
            ' the update needs the reshuffle below.
            myCmd.Parameters.Add("@p1", OleDb.OleDbType.VarChar).Value = myFSO.Path
            myCmd.Parameters.Add("@p2", OleDb.OleDbType.VarChar).Value = myFSO.Name
            myCmd.Parameters.Add("@p3", OleDb.OleDbType.Date).Value = myFSO.dtCreated
            myCmd.Parameters.Add("@p4", OleDb.OleDbType.Date).Value = myFSO.dtModified
            myCmd.Parameters.Add("@p5", OleDb.OleDbType.Integer).Value = myFSO.Bytes
            myCmd.Parameters.Add("@p6", OleDb.OleDbType.VarChar).Value = VB.LCase(myFSO.ext)
            ' The update names its placeholders in the order @p3,@p4,@p5,@p1,@p2,@p6, so path and
            ' name move behind the size to follow that position order.
            If bUpdate Then
                ' Trace from [p1,p2,p3,p4,p5,p6]: the first pass removes p1 and inserts it at
                ' index 4, giving [p2,p3,p4,p5,p1,p6]. The second pass moves p2 the same way,
                ' giving [p3,p4,p5,p1,p2,p6].
                For i As Integer = 1 To 2
                    Dim p As Object = myCmd.Parameters(0)
                    myCmd.Parameters.RemoveAt(0)
                    myCmd.Parameters.Insert(4, p)
                Next
            End If

            ' An insert or update returns no result set, so ExecuteScalar yields Nothing, which
            ' becomes 0 on return. The result does not say whether a row was added.
            Return myCmd.ExecuteScalar


        Finally
            myCon.Release()
        End Try
    End Function

    ''' <summary>
    ''' All of the insert-or-update logic is in the stored procedure dbo.janitor, which receives the
    ''' six values by position. The return value is the first column of the first row that the
    ''' procedure selects, converted to Integer.
    ''' </summary>
    Public Function AddRowSQL(myFSO As clsFile) As Integer

        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Try
            Dim myCmd = con.GetCommand
            myCmd.commandtext = "exec dbo.janitor @p1,@p2,@p3,@p4,@p5,@p6"
            myCmd.Parameters.Add("@p1", SqlDbType.NVarChar).Value = myFSO.Path
            myCmd.Parameters.Add("@p2", SqlDbType.NVarChar).Value = myFSO.Name
            myCmd.Parameters.Add("@p3", SqlDbType.DateTime).Value = myFSO.dtCreated
            myCmd.Parameters.Add("@p4", SqlDbType.DateTime).Value = myFSO.dtModified
            ' Size goes as BigInt here, unlike Access's Integer, so sizes beyond the 32-bit range
            ' are kept.
            myCmd.Parameters.Add("@p5", SqlDbType.BigInt).Value = myFSO.Bytes
            myCmd.Parameters.Add("@p6", SqlDbType.Text).Value = VB.LCase(myFSO.ext)
            Return myCmd.ExecuteScalar

        Finally
            con.Release()
        End Try
    End Function


    ''' <summary>
    ''' As AddRowAccess: a known file gets its dates and size refreshed, a new one is inserted with
    ''' Valid 0 and the lower-cased extension. Dates are stored as ticks. Returns 1 for a new file.
    ''' </summary>
    Public Function AddRowSQLite(myFSO As clsFile) As Integer

        ' The existence check runs before this method takes its own connection. The check's
        ' connection has therefore already gone back to the pool when the write starts.
        Dim bNew As Boolean = Not ExistsSQLite(myFSO)
        Dim myCon As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew()
        Try
            Dim myCmd = myCon.GetCommand
            If bNew Then
                myCmd.CommandText = "insert into MyMedia (FilePath, FileName, Created, Modified, FileSize, FileExt, Valid) Values (@p1,@p2,@p3,@p4,@p5,@p6,0)"
            Else
                myCmd.CommandText = "update MyMedia set Created=@p3, Modified=@p4, FileSize=@p5 where FilePath=@p1 and FileName=@p2 and FileExt=@p6"
            End If
            myCmd.Parameters.Add("@p1", SqlDbType.VarChar).Value = myFSO.Path
            myCmd.Parameters.Add("@p2", SqlDbType.VarChar).Value = myFSO.Name
            ' Ticks are 100-nanosecond counts, so one second is 10,000,000. Whole-number
            ' comparison on these columns follows time order.
            myCmd.Parameters.Add("@p3", SqlDbType.BigInt).Value = myFSO.dtCreated.Ticks
            myCmd.Parameters.Add("@p4", SqlDbType.BigInt).Value = myFSO.dtModified.Ticks
            myCmd.Parameters.Add("@p5", SqlDbType.BigInt).Value = myFSO.Bytes
            myCmd.Parameters.Add("@p6", SqlDbType.VarChar).Value = VB.LCase(myFSO.ext)
            ' The return value comes from the earlier check, not from the rows affected. An update
            ' that matches nothing still returns 0.
            myCmd.ExecuteNonQuery()
            If bNew Then Return 1
            Return 0
        Finally
            myCon.Release()
        End Try
    End Function

    ''' <summary>
    ''' Returns the ID of the row matching path, name and lower-cased extension. ToLower gives the
    ''' same result as the LCase used when the row was written. When no row matches, ExecuteScalar
    ''' yields Nothing, which becomes 0 on return.
    ''' </summary>
    Public Function GetIdSQLite(ByVal myFSO As clsFile) As Long
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew()
        Dim myCmd = con.GetCommand()
        Try
            myCmd.CommandText = "select id from MyMedia where FilePath=@p1 and FileName=@p2 and FileExt=@p3"
            myCmd.Parameters.Add("@p1", SqlDbType.VarChar).Value = myFSO.Path
            myCmd.Parameters.Add("@p2", SqlDbType.VarChar).Value = myFSO.Name
            myCmd.Parameters.Add("@p3", SqlDbType.VarChar).Value = myFSO.ext.ToLower
            Return myCmd.ExecuteScalar()
        Finally
            con.Release()
        End Try

    End Function

    ''' <summary>
    ''' SQLite twin of ExistsAccess. It applies the same three-column match and the same rule that
    ''' any count above zero means present.
    ''' </summary>
    Private Function ExistsSQLite(ByVal myFSO As clsFile) As Boolean

        Dim myCon As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew()
        Dim myCmd = myCon.GetCommand
        Try
            myCmd.CommandText = "select count(*) from MyMedia where FilePath=@p1 and FileName=@p2 and FileExt=@p3"
            myCmd.Parameters.Add("@p1", SqlDbType.VarChar).Value = myFSO.Path
            myCmd.Parameters.Add("@p2", SqlDbType.VarChar).Value = myFSO.Name
            myCmd.Parameters.Add("@p3", SqlDbType.VarChar).Value = VB.LCase(myFSO.ext)

            Return 0 < CInt(myCmd.ExecuteScalar)
        Finally
            myCon.Release()
        End Try
    End Function

    Public Sub dbRemoveTrack(ByVal index As Integer)
        ' index is the row's ID, not a grid position. It is pasted into the statement as a number.
        PooledConnection.ExecuteUpdate("DELETE From MyMedia where ID=" & index)
    End Sub

    ''' <summary>
    ''' Rewrites the file columns of row index for the active database. Any other DatabaseType does
    ''' nothing.
    ''' </summary>
    Public Sub dbSaveFileInfo(ByVal index As Integer, ByVal myFSO As clsFile)

        Select Case PooledConnection.DatabaseType
            Case Enums.DatabaseTypeEnum.MSAccess : dbSaveFileInfoAccess(index, myFSO)
            Case Enums.DatabaseTypeEnum.MSSQL : dbSaveFileInfoSQL(index, myFSO)
            Case Enums.DatabaseTypeEnum.SQLite : dbSaveFileInfoSQLite(index, myFSO)
        End Select

    End Sub

    ''' <summary>
    ''' Only MSSQL has its own variant. Every other type, SQLite included, goes through
    ''' dbSaveFileLengthAccess.
    ''' </summary>
    Public Sub dbSaveFileLength(ByVal index As Integer, ByVal myTag As MediaFileTag)

        If PooledConnection.DatabaseType = Enums.DatabaseTypeEnum.MSSQL Then
            dbSaveFileLengthSQL(index, myTag)
        Else
            dbSaveFileLengthAccess(index, myTag)
        End If

    End Sub


    ''' <summary>
    ''' Writes the tag columns of row index. Any DatabaseType outside the three cases does nothing.
    ''' </summary>
    Public Sub dbSaveFileTag(ByVal index As Integer, ByVal myTag As MediaFileTag)

        Select Case PooledConnection.DatabaseType
            Case Enums.DatabaseTypeEnum.MSAccess : dbSaveFileTagAccess(index, myTag)
            Case Enums.DatabaseTypeEnum.MSSQL : dbSaveFileTagSQL(index, myTag)
            Case Enums.DatabaseTypeEnum.SQLite : dbSaveFileTagSQLite(index, myTag)
        End Select

    End Sub

    Private Sub dbSaveFileLengthAccess(ByVal index As Integer, ByVal myTag As MediaFileTag)
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Dim sSQL As String = "UPDATE MyMedia SET filelength=@p1 WHERE ID=" & index
        Dim myCmd = con.GetCommand
        Dim vType As OleDb.OleDbType = OleDb.OleDbType.BigInt
        myCmd.CommandText = sSQL
        ' FileLength is bound as BigInt, with a single positional parameter in front of the pasted
        ' ID.
        myCmd.Parameters.Add("@p1", vType).Value = myTag.FileLength
        myCmd.ExecuteNonQuery()
        con.Release()
    End Sub

    Private Sub dbSaveFileLengthSQL(ByVal index As Integer, ByVal myTag As MediaFileTag)
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Dim sSQL As String = "UPDATE MyMedia SET FileLength=@p1 WHERE ID=" & index
        Dim myCmd = con.GetCommand
        Dim vText As Object = SqlDbType.NVarChar
        Dim vDate As Object = SqlDbType.NVarChar
        Dim vTime As Object = SqlDbType.DateTime
        Dim vType As Object = SqlDbType.Int
        Dim vBig As Object = SqlDbType.BigInt
        myCmd.commandtext = sSQL
        ' Of the types set up above, only vBig is bound.
        myCmd.Parameters.Add("@p1", vBig).Value = myTag.FileLength
        myCmd.ExecuteNonQuery()
        con.Release()
    End Sub

    Private Sub dbSaveFileTagAccess(ByVal index As Integer, ByVal myTag As MediaFileTag)
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Dim sSQL As String = "UPDATE MyMedia SET tag_Type=@p1,tag_Stamp=@p2,tag_Artist=@p3,tag_Title=@p4,tag_Album=@p5,tag_Year=@p6,tag_Genre=@p7,tag_Track=@p8,tag_Comment=@p9,tag_BPM=@p10,bitrate=@p11,channels=@p12,tag_encoder=@p13,fileformat=@p14  WHERE ID=" & index
        Dim myCmd = con.GetCommand
        Dim vText As OleDb.OleDbType = OleDb.OleDbType.WChar
        Dim vDate As OleDb.OleDbType = OleDb.OleDbType.Date
        Dim vBPM As OleDb.OleDbType = OleDb.OleDbType.Double
        Try
            myCmd.CommandText = sSQL
            myCmd.Parameters.Add("@p1", vText).Value = myTag.Tag
            myCmd.Parameters.Add("@p2", vDate).Value = myTag.Stamp
            myCmd.Parameters.Add("@p3", vText).Value = myTag.Artist
            myCmd.Parameters.Add("@p4", vText).Value = myTag.Title
            myCmd.Parameters.Add("@p5", vText).Value = myTag.Album
            myCmd.Parameters.Add("@p6", vText).Value = myTag.Year
            myCmd.Parameters.Add("@p7", vText).Value = myTag.Genre
            myCmd.Parameters.Add("@p8", vText).Value = myTag.Track
            myCmd.Parameters.Add("@p9", vText).Value = myTag.Comment
            myCmd.Parameters.Add("@p10", vBPM).Value = FormatBPMValue(myTag.BPM)
            myCmd.Parameters.Add("@p11", vText).Value = myTag.BitRate
            myCmd.Parameters.Add("@p12", vText).Value = myTag.Channels
            myCmd.Parameters.Add("@p13", vText).Value = myTag.Encoder
            myCmd.Parameters.Add("@p14", vText).Value = myTag.FileFormat
            myCmd.ExecuteNonQuery()
        Catch e As Exception
            ' The log repeats the statement and then each placeholder with its value in binding
            ' order. @p10 shows the converted BPM that was actually sent.
            Dim sError As String = e.Message
            Dim sLog As String = ""
            sLog &= sSQL
            sLog &= vbCrLf & "@p1=" & myTag.Tag
            sLog &= vbCrLf & "@p2=" & myTag.Stamp
            sLog &= vbCrLf & "@p3=" & myTag.Artist
            sLog &= vbCrLf & "@p4=" & myTag.Title
            sLog &= vbCrLf & "@p5=" & myTag.Album
            sLog &= vbCrLf & "@p6=" & myTag.Year
            sLog &= vbCrLf & "@p7=" & myTag.Genre
            sLog &= vbCrLf & "@p8=" & myTag.Track
            sLog &= vbCrLf & "@p9=" & myTag.Comment
            sLog &= vbCrLf & "@p10=" & FormatBPMValue(myTag.BPM)
            sLog &= vbCrLf & "@p11=" & myTag.BitRate
            sLog &= vbCrLf & "@p12=" & myTag.Channels
            sLog &= vbCrLf & "@p13=" & myTag.Encoder
            sLog &= vbCrLf & "@p14=" & myTag.FileFormat

            ' The exception is shown and not rethrown, so the caller carries on as if the write
            ' succeeded.
            fError.ShowError("Update Exception Error", sError, sLog)
        Finally
            con.Release()
        End Try
    End Sub

    ''' <summary>
    ''' As dbSaveFileTagAccess, with the stamp as ticks; an error is listed with the statement.
    ''' </summary>
    Private Sub dbSaveFileTagSQLite(ByVal index As Integer, ByVal myTag As MediaFileTag)
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        ' Unlike the Access and SQL variants, the row ID is bound as @p15 instead of being pasted
        ' into the text.
        Dim sSQL As String = "UPDATE MyMedia SET tag_Type=@p1,tag_Stamp=@p2,tag_Artist=@p3,tag_Title=@p4,tag_Album=@p5,tag_Year=@p6,tag_Genre=@p7,tag_Track=@p8,tag_Comment=@p9,tag_BPM=@p10,bitrate=@p11,channels=@p12,tag_encoder=@p13,fileformat=@p14  WHERE ID=@p15"
        Dim myCmd = con.GetCommand
        Dim vText As Object = SqlDbType.NVarChar
        Try
            myCmd.CommandText = sSQL
            myCmd.Parameters.Add("@p1", vText).Value = myTag.Tag
            myCmd.Parameters.Add("@p2", SqlDbType.BigInt).Value = myTag.Stamp.Ticks
            myCmd.Parameters.Add("@p3", vText).Value = myTag.Artist
            myCmd.Parameters.Add("@p4", vText).Value = myTag.Title
            myCmd.Parameters.Add("@p5", vText).Value = myTag.Album
            myCmd.Parameters.Add("@p6", vText).Value = myTag.Year
            myCmd.Parameters.Add("@p7", vText).Value = myTag.Genre
            myCmd.Parameters.Add("@p8", vText).Value = myTag.Track
            myCmd.Parameters.Add("@p9", vText).Value = myTag.Comment
            ' BPM goes as Float after FormatBPMValue, so the column gets a number even when the
            ' tag holds text.
            myCmd.Parameters.Add("@p10", SqlDbType.Float).Value = FormatBPMValue(myTag.BPM)
            myCmd.Parameters.Add("@p11", vText).Value = myTag.BitRate
            myCmd.Parameters.Add("@p12", vText).Value = myTag.Channels
            myCmd.Parameters.Add("@p13", vText).Value = myTag.Encoder
            myCmd.Parameters.Add("@p14", vText).Value = myTag.FileFormat
            myCmd.Parameters.Add("@p15", SqlDbType.Int).Value = index
            myCmd.ExecuteNonQuery()
        Catch e As Exception
            ' As in dbSaveFileTagAccess, the error goes to the error list and the caller carries on.
            fError.ShowError("Update Exception Error", e.Message, sSQL)
        Finally
            con.Release()
        End Try
    End Sub

    ''' <summary>
    ''' Val reads the leading number and stops at the first character it cannot use. "128.5 bpm"
    ''' gives 128.5, "120,5" gives 120, and "abc" gives 0. Negative results such as "-3" are turned
    ''' into 0.
    ''' </summary>
    Private Function FormatBPMValue(ByVal sBPM As String) As Double
        Dim dVal As Double = Val(sBPM)
        If 0 < dVal Then Return dVal Else Return 0
    End Function

    ''' <summary>
    ''' Differs from the other tag writers in two ways. It also sets Valid=0, so a row written here
    ''' counts as valid again and DoPurgeInvalidTracks keeps it. BPM is sent as the raw tag text,
    ''' without FormatBPMValue.
    ''' </summary>
    Private Sub dbSaveFileTagSQL(ByVal index As Integer, ByVal myTag As MediaFileTag)

        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Dim sSQL As String = "UPDATE MyMedia SET tag_Type=@p1,tag_Stamp=@p2,tag_Artist=@p3,tag_Title=@p4,tag_Album=@p5,tag_Year=@p6,tag_Genre=@p7,tag_Track=@p8,tag_Comment=@p9,tag_BPM=@p10,bitrate=@p11,channels=@p12,tag_Encoder=@p13,fileformat=@p14,Valid=0  WHERE ID=" & index
        Dim myCmd = con.GetCommand
        Dim vText As Object = SqlDbType.NVarChar
        Dim vDate As Object = SqlDbType.NVarChar
        Dim vTime As Object = SqlDbType.DateTime
        Dim vType As Object = SqlDbType.Int
        myCmd.commandtext = sSQL
        myCmd.Parameters.Add("@p1", vText).Value = myTag.Tag
        myCmd.Parameters.Add("@p2", vTime).Value = myTag.Stamp
        myCmd.Parameters.Add("@p3", vText).Value = myTag.Artist
        myCmd.Parameters.Add("@p4", vText).Value = myTag.Title
        myCmd.Parameters.Add("@p5", vText).Value = myTag.Album
        myCmd.Parameters.Add("@p6", vText).Value = myTag.Year
        myCmd.Parameters.Add("@p7", vText).Value = myTag.Genre
        myCmd.Parameters.Add("@p8", vText).Value = myTag.Track
        myCmd.Parameters.Add("@p9", vText).Value = myTag.Comment
        myCmd.Parameters.Add("@p10", vText).Value = myTag.BPM
        myCmd.Parameters.Add("@p11", vText).Value = myTag.BitRate
        myCmd.Parameters.Add("@p12", vText).Value = myTag.Channels
        myCmd.Parameters.Add("@p13", vText).Value = myTag.Encoder
        myCmd.Parameters.Add("@p14", vText).Value = myTag.FileFormat
        ' Only the execute sits in the Try. An error reaches the caller after the connection has
        ' been released.
        Try
            myCmd.ExecuteNonQuery()
        Finally
            con.Release()
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites every file column of row index, Valid included. The extension is written exactly as
    ''' clsFile holds it. The Add order matches the SET list for OleDb's positional binding.
    ''' </summary>
    Private Sub dbSaveFileInfoAccess(ByVal index As Integer, ByVal myFile As clsFile)
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Dim sSQL As String = "UPDATE MyMedia SET valid=@p1,filepath=@p2,filename=@p3,fileext=@p4,Created=@p5,modified=@p6,FileSize=@p7  WHERE ID=" & index
        Dim myCmd = con.GetCommand
        Dim vText As OleDb.OleDbType = OleDb.OleDbType.WChar
        Dim vDate As OleDb.OleDbType = OleDb.OleDbType.Date
        Dim vType As OleDb.OleDbType = OleDb.OleDbType.Integer
        Dim vBig As OleDb.OleDbType = OleDb.OleDbType.BigInt
        myCmd.CommandText = sSQL
        ' Valid here overrides whatever the row held before. A positive value marks the row for
        ' DoPurgeInvalidTracks.
        myCmd.Parameters.Add("@p1", vType).Value = myFile.Valid
        myCmd.Parameters.Add("@p2", vText).Value = myFile.Path
        myCmd.Parameters.Add("@p3", vText).Value = myFile.Name
        myCmd.Parameters.Add("@p4", vText).Value = myFile.ext
        myCmd.Parameters.Add("@p5", vDate).Value = myFile.dtCreated
        myCmd.Parameters.Add("@p6", vDate).Value = myFile.dtModified
        myCmd.Parameters.Add("@p7", vBig).Value = myFile.Bytes
        Try
            myCmd.ExecuteNonQuery()
        Finally
            con.Release()
        End Try
    End Sub

    ''' <summary>
    ''' SQL Server twin of dbSaveFileInfoAccess. Dates go as DateTime and the size goes as BigInt.
    ''' </summary>
    Private Sub dbSaveFileInfoSQL(ByVal index As Integer, ByVal myFile As clsFile)
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Dim sSQL As String = "UPDATE MyMedia SET valid=@p1,filepath=@p2,filename=@p3,fileext=@p4,Created=@p5,modified=@p6,FileSize=@p7  WHERE ID=" & index
        Dim myCmd = con.GetCommand
        Dim vText As Object = SqlDbType.NVarChar
        Dim vDate As Object = SqlDbType.DateTime
        Dim vType As Object = SqlDbType.Int
        Dim vBig As Object = SqlDbType.BigInt
        myCmd.commandtext = sSQL
        myCmd.Parameters.Add("@p1", vType).Value = myFile.Valid
        myCmd.Parameters.Add("@p2", vText).Value = myFile.Path
        myCmd.Parameters.Add("@p3", vText).Value = myFile.Name
        myCmd.Parameters.Add("@p4", vText).Value = myFile.ext
        myCmd.Parameters.Add("@p5", vDate).Value = myFile.dtCreated
        myCmd.Parameters.Add("@p6", vDate).Value = myFile.dtModified
        myCmd.Parameters.Add("@p7", vBig).Value = myFile.Bytes
        myCmd.ExecuteNonQuery()
        con.Release()
    End Sub


    ''' <summary>
    ''' As dbSaveFileInfoAccess, with dates as ticks and the extension lower-cased as AddRowSQLite
    ''' stores it, so GetIdSQLite finds the row again.
    ''' </summary>
    Private Sub dbSaveFileInfoSQLite(ByVal index As Integer, ByVal myFile As clsFile)
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Dim sSQL As String = "UPDATE MyMedia SET valid=@p1,filepath=@p2,filename=@p3,fileext=@p4,Created=@p5,modified=@p6,FileSize=@p7  WHERE ID=@p8"
        Dim myCmd = con.GetCommand
        Try
            myCmd.CommandText = sSQL
            myCmd.Parameters.Add("@p1", SqlDbType.Int).Value = myFile.Valid
            myCmd.Parameters.Add("@p2", SqlDbType.NVarChar).Value = myFile.Path
            myCmd.Parameters.Add("@p3", SqlDbType.NVarChar).Value = myFile.Name
            myCmd.Parameters.Add("@p4", SqlDbType.NVarChar).Value = VB.LCase(myFile.ext)
            myCmd.Parameters.Add("@p5", SqlDbType.BigInt).Value = myFile.dtCreated.Ticks
            myCmd.Parameters.Add("@p6", SqlDbType.BigInt).Value = myFile.dtModified.Ticks
            myCmd.Parameters.Add("@p7", SqlDbType.BigInt).Value = myFile.Bytes
            ' The ID is bound as @p8 instead of being pasted into the statement.
            myCmd.Parameters.Add("@p8", SqlDbType.Int).Value = index
            myCmd.ExecuteNonQuery()
        Finally
            con.Release()
        End Try
    End Sub

    ''' <summary>
    ''' Sets only the Valid flag of row index, where 0 keeps the row and a positive value lets
    ''' DoPurgeInvalidTracks delete it. MSSQL has its own variant, and every other type goes through
    ''' dbSaveFileValidAccess.
    ''' </summary>
    Public Sub dbSaveFileValid(ByVal index As Integer, ByVal Val As Integer)

        If PooledConnection.DatabaseType = Enums.DatabaseTypeEnum.MSSQL Then
            dbSaveFileValidSQL(index, Val)
        Else
            dbSaveFileValidAccess(index, Val)
        End If

    End Sub

    Private Sub dbSaveFileValidAccess(ByVal index As Integer, ByVal val As Integer)
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Dim sSQL As String = "UPDATE MyMedia SET valid=@p1 WHERE ID=" & index
        Dim myCmd = con.GetCommand
        Dim vType As OleDb.OleDbType = OleDb.OleDbType.Integer
        myCmd.CommandText = sSQL
        ' A single positional parameter, bound as Integer.
        myCmd.Parameters.Add("@p1", vType).Value = val
        myCmd.ExecuteNonQuery()
        con.Release()
    End Sub


    Private Sub dbSaveFileValidSQL(ByVal index As Integer, ByVal val As Integer)
        Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
        Dim sSQL As String = "UPDATE MyMedia SET Valid=@p1 WHERE ID=" & index
        Dim myCmd = con.GetCommand
        Dim vType As Object = SqlDbType.Int
        myCmd.commandtext = sSQL
        ' Same single-parameter update, with the value typed as SqlDbType.Int.
        myCmd.Parameters.Add("@p1", vType).Value = val
        myCmd.ExecuteNonQuery()
        con.Release()
    End Sub


    ''' <summary>
    ''' SQLite row count. The scalar is converted to Integer on return, and errors reach the caller
    ''' after the connection has been released.
    ''' </summary>
    Private Function GetTotalRowsSQLite() As Integer
        Dim myCon As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew()
        Try
            Dim oCmd = myCon.GetCommand

            oCmd.CommandText = "select count(*) from MyMedia"
            Return oCmd.ExecuteScalar
        Finally
            myCon.Release()
        End Try
    End Function

    ''' <summary>
    ''' Resets the shared counter iBufferCount to 0 for every database type. Only SQLite also opens
    ''' a transaction, so that the writes that follow are committed together by TransactionEnd
    ''' instead of one at a time.
    ''' </summary>
    Public Sub TransactionBegin()
        iBufferCount = 0
        Select Case PooledConnection.DatabaseType
            Case Enums.DatabaseTypeEnum.SQLite
                Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
                Dim oCmd = con.GetCommand

                ' BEGIN starts a deferred transaction on this connection. A second BEGIN sent
                ' before END fails, so calls must alternate with TransactionEnd.
                oCmd.CommandText = "BEGIN;"
                oCmd.ExecuteNonQuery()
                con.Release()

        End Select

    End Sub

    ''' <summary>
    ''' Ends the batch opened by TransactionBegin. For other database types it does nothing.
    ''' </summary>
    Public Sub TransactionEnd()

        Select Case PooledConnection.DatabaseType
            Case Enums.DatabaseTypeEnum.SQLite
                Dim con As SharpLibrary.Data.PooledConnection = SharpLibrary.Data.PooledConnection.MakeNew
                Dim oCmd = con.GetCommand

                ' In SQLite, END is the same as COMMIT. Sending it when no transaction is open
                ' raises an error, so it must follow a TransactionBegin.
                oCmd.CommandText = "END;"
                oCmd.ExecuteNonQuery()
                con.Release()
        End Select

    End Sub
End Module
