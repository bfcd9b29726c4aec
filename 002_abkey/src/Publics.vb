' Holds the program's shared state and a file logger. Each Log call checks the message level
' against a threshold that GetLogLevel reads once from LogLevel.txt. It then appends a timestamped
' line to a daily log file, and the FileInfo and FileStream for that file are cached in module
' fields. The two date helpers at the end ignore their argument.
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Management
Imports System.Xml.Serialization

Module Publics
#Region "Variables Declarations."
    Public GroupID As Integer = 1
    Public fMain As frmMain = Nothing
    ' Red Marking
    Public dtRedMark As Date = Date.Now
    ' Maximum 3 instances for MDJ
    Public SongPlaying(2) As SongPlayObject

    ' Preferences define by registry
    Public bID3Capture As Boolean = False
    Public bID3GetTitle As Boolean = False
    Public bID3GetType As Boolean = False
    Public bID3UseV1 As Boolean = False
    Public bID3Advanced As Boolean = False
#End Region
#Region "Logger Implementation"
    Public Enum LogLevels
        None = 0
        Severe = 1
        Warning = 2
        Information = 3
        Debug = 4
    End Enum

    ''' <summary>
    ''' A message is written only when its level is at or below this threshold. The default, Severe,
    ''' drops Warning, Information and Debug until LogLevel.txt raises it.
    ''' </summary>
    Dim LogLevel As LogLevels = LogLevels.Severe
    Dim bLogLevelRead As Boolean = False
    ''' <summary>
    ''' Set on the first written message, so the file name keeps that day's date even after
    ''' midnight.
    ''' </summary>
    Dim LogFile As FileInfo = Nothing
    Dim LogWriter As FileStream = Nothing

    Public Sub Log(ByVal Ex As Exception, Optional ByVal _LogLevel As LogLevels = LogLevels.Severe)
        Log(Ex.Message & vbCrLf & Ex.StackTrace, _LogLevel)
    End Sub

    Public Sub Log(ByVal message As String, Optional ByVal _LogLevel As LogLevels = LogLevels.Severe)
        ' Example: if LogLevel.txt holds 3, Warning (2) and Information (3) lines are written, but
        ' Debug (4) lines are dropped.
        If _LogLevel <= GetLogLevel() Then
            If LogFile Is Nothing Then
                If Not My.Computer.FileSystem.DirectoryExists(MapPath("C:\AMPS\LOG\")) Then
                    My.Computer.FileSystem.CreateDirectory(MapPath("C:\AMPS\LOG"))
                End If
                Dim dirLog As New DirectoryInfo(MapPath("c:\AMPS\LOG\"))
                LogFile = New FileInfo(MapPath("c:\AMPS\LOG\Player-") & DateTime.Now.ToString("yyyyMMdd") & ".log")
            End If
            If LogWriter Is Nothing Then
                LogWriter = LogFile.Open(FileMode.Append, FileAccess.Write, FileShare.Read)
            End If
            Dim msg As Byte() = (New UTF8Encoding(True)).GetBytes(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & _LogLevel.ToString & " " & message & vbCrLf)
            LogWriter.Write(msg, 0, msg.Length)
            ' After each non-Debug line the stream is closed so the text reaches disk. Debug lines
            ' leave it open for the next call to reuse.
            If _LogLevel < 4 Then
                LogWriter.Close()
                LogWriter = Nothing
            End If
        End If
    End Sub

    Private Function GetLogLevel() As LogLevels
        ' The flag is set only after a successful read, so a missing file is checked again on
        ' every call. A parse failure is swallowed and the previous level is kept.
        If bLogLevelRead = False Then
            ' Try to read a file
            Try
                ' Check LogLevel.txt exists
                If (System.IO.File.Exists(MapPath("C:\AMPS\Log\LogLevel.txt"))) Then
                    Dim LogLevelFile As New System.IO.FileInfo(MapPath("C:\AMPS\Log\LogLevel.txt"))
                    Using sr As StreamReader = LogLevelFile.OpenText
                        LogLevel = CType(Integer.Parse(sr.ReadLine), LogLevels)
                    End Using
                    bLogLevelRead = True
                End If
            Catch ex As System.Exception
            End Try
        End If
        Return LogLevel

    End Function

#End Region
#Region "Logs"
    Public Function FormatLastPlayedDate(v As Object) As String
        Return ""
    End Function

    Public Function GetDate(v As Object) As System.DateTime
        Return New DateTime
    End Function


#End Region

End Module
