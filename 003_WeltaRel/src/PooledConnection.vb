' Hands out database commands that all run on one shared connection, and reuses released ones
' through a shared pool. The first instance built opens that connection, with a provider chosen by
' DatabaseType, and each new instance gets its own command bound to it. MakeNew takes a pooled
' instance or builds one, and records it in Outstanding under its ID. Release clears the command
' and puts the instance back in Pool. The shared Execute helpers wrap that borrow, run and release
' cycle around a single statement, and ReleaseAll followed by CloseDatabase lets the next MakeNew
' reopen the connection.
Imports System
Imports System.Data
Imports WeltaRel

Namespace Global.SharpLibrary.Data
Public Class PooledConnection
    ''' <summary>
    ''' Declared as Object so that late binding reaches CommandText, Parameters and the Execute
    ''' methods on whichever provider's command was created, including the SQLite one.
    ''' </summary>
    Private command As Object    ' can be OleDbCommand or SqlClient.SqlCommand
    Private reader As OleDb.OleDbDataReader
    ''' <summary>
    ''' Unique per instance, taken from nextID in the constructor, and kept when the instance is
    ''' reused from the pool; its text form is the key in Outstanding.
    ''' </summary>
    Private ID As Integer
    Private st As System.Diagnostics.StackTrace = Nothing

    ''' <summary>
    ''' Released instances waiting for reuse; Collection indexes from 1, so MakeNew takes Item(1),
    ''' the oldest entry.
    ''' </summary>
    Private Shared Pool As New Collection
    ''' <summary>
    ''' Instances handed out by MakeNew and not yet released, keyed by ID text.
    ''' </summary>
    Private Shared Outstanding As New Collection
    Private Shared nextID As Integer = 1
    ''' <summary>
    ''' Shared by every instance; Nothing means it has not been opened yet or was dropped by
    ''' CloseDatabase.
    ''' </summary>
    Private Shared DBConn1 As IDbConnection = Nothing
    Public Shared Property DatabaseType As DatabaseTypeEnum = DatabaseTypeEnum.MSAccess
    ''' <summary>
    ''' Taken in MakeNew and Release, around the Pool and Outstanding changes made there.
    ''' </summary>
    Private Shared mutex As New System.Threading.Mutex()

    ''' <summary>
    ''' Returns at once when the shared connection already exists, so only the first constructor
    ''' after startup or after CloseDatabase opens one.
    ''' </summary>
    Private Sub OpenDatabase()
        ' should only do once
        If DBConn1 IsNot Nothing Then
            Exit Sub
        End If
        Select Case DatabaseType
            Case DatabaseTypeEnum.MSAccess

                Dim DBPath As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\General", "RootPath", "C:\AMPS\")
                Dim myAccessDBFilename As String = sMyDatabase
                ' For example, a RootPath of "C:\AMPS\" and a database name of "x" give
                ' "C:\AMPS\MediaManager\data2010\x.mdb"; the registry default is used when
                ' RootPath is absent.
                Dim DB1 As String = DBPath & "MediaManager\data2010\" & myAccessDBFilename & ".mdb"

                DBConn1 = New OleDb.OleDbConnection
                DBConn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DB1 & ";persist security info=False"
                DBConn1.Open()

            Case DatabaseTypeEnum.MSSQL
                Dim myServer As String = ".\SQLEXPRESS"
                Dim myDB As String = "AMPS"

                Dim DBConn1String As String = "Server=" & myServer & "; Database=" & myDB & ";Trusted_Connection=True;"
                ' On a failed open the error is shown, the user picks a recovery in
                ' ChallengeDataReset, and End then stops the process.
                Try
                    DBConn1 = New SqlClient.SqlConnection(DBConn1String)
                    DBConn1.Open()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Data Error")
                    ChallengeDataReset()
                    End
                End Try

            Case DatabaseTypeEnum.SQLite
                ' The library file that DoCheckSetData stores as SQLitePath.
                Dim DBPath As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "SQLitePath", "")
                DBConn1 = New Microsoft.Data.Sqlite.SqliteConnection("Data Source=" & DBPath)
                DBConn1.Open()

        End Select
    End Sub

    ''' <summary>
    ''' Yes clears the DataEngine registry value and sets bDoReload, No only sets bDoReload, and
    ''' Cancel shuts down without the reload flag.
    ''' </summary>
    Private Sub ChallengeDataReset()
        Dim response As MsgBoxResult
        Dim sMsg As String = ""
        sMsg = sMsg & "There has been an error while attempting to connect to your database engine." & vbCrLf & vbCrLf
        sMsg = sMsg & "Do you want to reset your data configuration and restart?" & vbCrLf & vbCrLf
        sMsg = sMsg & "Click YES to reset your configuration and restart" & vbCrLf
        sMsg = sMsg & "Click NO to restart and try again" & vbCrLf
        sMsg = sMsg & "Click CANCEL to close the application"
        response = MsgBox(sMsg, MsgBoxStyle.YesNoCancel, "Data Error")

        If response = MsgBoxResult.Yes Then

            fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "DataEngine", "")
            bDoReload = True
            frmMain.DoShutDown()
        ElseIf response = MsgBoxResult.No Then

            bDoReload = True
            frmMain.DoShutDown()
        Else

            frmMain.DoShutDown()
        End If
    End Sub
    ''' <summary>
    ''' Private, so instances only come from MakeNew. The SQL Server branch builds the command and
    ''' attaches the connection itself, while the other two ask the connection for one.
    ''' </summary>
    Private Sub New()
        OpenDatabase()
        ' Creates a pooled connection -- internal, do not call
        Select Case DatabaseType
            Case DatabaseTypeEnum.MSAccess
                command = DBConn1.CreateCommand
            Case DatabaseTypeEnum.MSSQL
                command = New SqlClient.SqlCommand()
                command.Connection = DBConn1
            Case DatabaseTypeEnum.SQLite
                command = DBConn1.CreateCommand
        End Select
        ID = nextID
        nextID = nextID + 1
    End Sub

    Public Shared Function MakeNew() As PooledConnection
        ' Gets a connection from the pool, or creates one if none available in the pool'
        mutex.WaitOne()
        Dim rtn As PooledConnection
        Try
            If Pool.Count > 0 Then
                rtn = CType(Pool.Item(1), PooledConnection)
                Pool.Remove(1)
            Else
                rtn = New PooledConnection
            End If
            ' Collect a stack trace for debug purposes
            rtn.st = New StackTrace
            Outstanding.Add(rtn, rtn.ID.ToString)
        Finally
            mutex.ReleaseMutex()
        End Try
        Return rtn
    End Function

    Public Function GetCommand() As IDbCommand
        Return command
    End Function

    ''' <summary>
    ''' The reader is kept in a field so that Release can close it before the command is reused.
    ''' </summary>
    Public Function GetReader(ByVal Sql As String) As OleDb.OleDbDataReader
        command.CommandText = Sql
        reader = command.ExecuteReader()
        Return reader
    End Function

    Public Function GetReader(ByVal Sql As String, ByVal Value As Object, ByVal type As OleDb.OleDbType) As OleDb.OleDbDataReader
        command.CommandText = Sql
        ' A single parameter is added on each call; Release clears Parameters, so a reused
        ' instance does not carry it over.
        command.Parameters.Add("@p1", type).Value = Value
        reader = command.ExecuteReader()
        Return reader
    End Function

    ''' <summary>
    ''' Borrows an instance, runs one non-query and returns the affected row count; Finally returns
    ''' the instance to the pool even when the statement throws.
    ''' </summary>
    Public Shared Function ExecuteUpdate(ByVal sql As String) As Integer
        Dim rc As Integer
        Dim tempConnection As PooledConnection = Nothing
        Try
            tempConnection = MakeNew()
            Dim command As Object = tempConnection.GetCommand()
            command.CommandText = sql
            rc = command.ExecuteNonQuery()
        Finally
            tempConnection.Release()
        End Try
        Return rc
    End Function
    ''' <summary>
    ''' A missing result or a database NULL becomes 0, and any other value is converted to Integer
    ''' by late binding, so a COUNT of 5 gives 5.
    ''' </summary>
    Public Shared Function ExecuteInteger(ByVal sql As String) As Integer
        Dim value As Object = ExecuteScaler(sql)
        If value Is Nothing Then
            Return 0
        End If
        Return value
    End Function

    Public Shared Function ExecuteScaler(ByVal sql As String) As Object
        Dim rtn As Object
        Dim tempConnection As PooledConnection = Nothing
        Dim Value As Object
        Try
            tempConnection = MakeNew()
            Dim command As Object = tempConnection.GetCommand()
            command.CommandText = sql
            Value = command.ExecuteScalar()
            ' DBNull is detected by its type name, so an empty result and a NULL column both come
            ' back as Nothing; the Return inside Try still runs Finally, so the instance is
            ' released.
            If Value Is Nothing OrElse Value.GetType.Name.Equals("DBNull") Then
                Return Nothing
            End If
            rtn = Value
        Finally
            tempConnection.Release()
        End Try
        Return rtn
    End Function

    Public Shared Function ExecuteInteger(ByVal sql As String, ByVal Value As Object, ByVal type As OleDb.OleDbType) As Integer
        Dim value2 As Object = ExecuteScaler(sql, Value, type)
        If value2 Is Nothing Then
            Return 0
        End If
        Return value2
    End Function

    Public Shared Function ExecuteScaler(ByVal sql As String, ByVal Value As Object, ByVal type As OleDb.OleDbType) As Object
        Dim rtn As Object
        Dim tempConnection As PooledConnection = Nothing
        Try
            tempConnection = MakeNew()
            Dim command As Object = tempConnection.GetCommand()
            command.CommandText = sql
            command.Parameters.Add("@p1", type).Value = Value
            Dim value2 As Object = command.ExecuteScalar()
            If value2 Is Nothing OrElse value2.GetType.Name.Equals("DBNull") Then
                Return Nothing
            End If
            rtn = value2
        Finally
            tempConnection.Release()
        End Try
        Return rtn
    End Function

    Public Shared Function ExecuteUpdate(ByVal sql As String, ByVal Value As Object, ByVal type As OleDb.OleDbType) As Integer
        Dim rc As Integer
        Dim tempConnection As PooledConnection = Nothing
        Try
            tempConnection = MakeNew()
            Dim command As Object = tempConnection.GetCommand()
            command.CommandText = sql
            command.Parameters.Add("@p1", type).Value = Value
            rc = command.ExecuteNonQuery()
        Finally
            tempConnection.Release()
        End Try
        Return rc
    End Function

    ''' <summary>
    ''' The connection is cast to OleDbConnection, so this works only when DatabaseType is MSAccess.
    ''' </summary>
    Public Function GetAdapter(ByVal SQL As String) As OleDb.OleDbDataAdapter
        Return New OleDb.OleDbDataAdapter(SQL, CType(DBConn1, OleDb.OleDbConnection))
    End Function
    ''' <summary>
    ''' Releases every outstanding instance, then closes the shared connection; any exception is
    ''' swallowed, so callers get no error.
    ''' </summary>
    Public Shared Sub ReleaseAll()
        ' Close all connections in the database
        Try
            For Each conx As PooledConnection In Outstanding
                conx.Release()
            Next
            For Each conx As PooledConnection In Pool
            Next
            DBConn1.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Drops the reference, so the next OpenDatabase builds a new connection, and the pooled
    ''' commands, which are bound to the old one. Run ReleaseAll first so the old one is closed.
    ''' </summary>
    Public Shared Sub CloseDatabase()
        ' Close connection with the database
        DBConn1 = Nothing
        Pool.Clear()
    End Sub

    ''' <summary>
    ''' Adds the instance to the end of Pool while MakeNew takes from the front, so reuse goes
    ''' oldest first.
    ''' </summary>
    Public Sub Release()
        '' Releases a connection, or returns it to the pool
        mutex.WaitOne()
        Try
            Outstanding.Remove(ID.ToString)
            If reader IsNot Nothing Then
                reader.Close()
                reader = Nothing
            End If
            ' Clearing both means the next borrower starts with no leftover SQL or parameters.
            command.Parameters.Clear()
            command.CommandText = ""
            Pool.Add(Me)
        Finally
            mutex.ReleaseMutex()
        End Try
    End Sub

End Class

End Namespace
