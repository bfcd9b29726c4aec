' Appends timestamped, level-tagged lines to a per-day log file under C:\AMPS\LOG, dropping
' messages above a threshold read from LogLevel.txt. Log opens the file and stream lazily on first
' use and asks GetLogLevel for the threshold, which falls back to Severe when the file is missing
' or unreadable.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Text

Module Logger

    ' Alterable application log
    Public sApplicationLogName As String = "AMPS"

    Public Enum LogLevels
        None = 0
        Severe = 1
        Warning = 2
        Information = 3
        Debug = 4
    End Enum

    ''' <summary>
    ''' Higher values are more verbose; a message is written only when its level is at or below this
    ''' one.
    ''' </summary>
    Private LogLevel As LogLevels = LogLevels.Severe  'default logging level if not specified in the config file
    ''' <summary>
    ''' Stays False after a failed read, so GetLogLevel retries the file on every call.
    ''' </summary>
    Private bLogLevelRead As Boolean = False
    Private LogFile As FileInfo = Nothing
    Private LogWriter As FileStream = Nothing

    Public Sub Log(ByVal Ex As Exception)
        Log(Ex.Message + vbCrLf + Ex.StackTrace, LogLevels.Severe)
    End Sub

    Public Sub Log(ByVal message As String, Optional ByVal _LogLevel As LogLevels = LogLevels.Severe)
        Dim info() As Byte

        If _LogLevel <= GetLogLevel() Then
            If LogFile Is Nothing Then
                sApplicationLogName = Application.ProductName
                Dim LogDirectory As DirectoryInfo = New DirectoryInfo("c:\AMPS\LOG\")
                LogDirectory.Create()
                ' Set only once, so a run that crosses midnight keeps writing to the file named
                ' for the day of its first entry.
                LogFile = New FileInfo("c:\AMPS\LOG\" & sApplicationLogName & "-" & DateTime.Now.ToString("yyyyMMdd") & ".log")
            End If

            If LogWriter Is Nothing Then
                LogWriter = LogFile.Open(FileMode.Append, FileAccess.Write, FileShare.Read)
            End If

            Dim utf8Encoding As UTF8Encoding = New UTF8Encoding(True)

            info = utf8Encoding.GetBytes(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") + " " + _LogLevel.ToString + " " + message + vbCrLf)

            LogWriter.Write(info, 0, info.Length)

            ' Closing after each non-Debug line flushes it to disk; Debug lines leave the stream
            ' open for the next call.
            If _LogLevel < LogLevels.Debug Then
                LogWriter.Close()
                LogWriter = Nothing
            End If

        End If
    End Sub

    Private Function GetLogLevel() As LogLevels
        Dim myLogLevel As String
        ' See if we need to load the LogLevel
        If bLogLevelRead = False Then
            Try
                Dim LogLevelFile As FileInfo = New FileInfo("C:\AMPS\Log\LogLevel.txt")
                Using tr As StreamReader = LogLevelFile.OpenText
                    myLogLevel = tr.ReadLine()
                    ' Example: a first line of "3" selects Information, so Debug messages are
                    ' dropped.
                    LogLevel = CType(Int32.Parse(myLogLevel), LogLevels)
                End Using

                bLogLevelRead = True

            Catch ex As Exception

            End Try
        End If

        'return default if LogLevel can't be read from the config
        Return LogLevel
    End Function


End Module
