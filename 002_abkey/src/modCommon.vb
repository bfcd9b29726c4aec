Imports System.IO

Module modCommon
    ''' <summary>
    ''' The program's settings file, SYMEDOR.xml in the data folder; its Register section holds
    ''' Stage, License, System, Name, Email and Email2.
    ''' </summary>
    Public iniSYMEDOR As XMLINI
    ''' <summary>
    ''' Reader of the legacy Migrate.xml, used only while its data are migrated.
    ''' </summary>
    Public iniABCSlegacy As XMLINI
    ''' <summary>
    ''' The data folder with a trailing separator, or "" when it does not exist.
    ''' </summary>
    Public appDataFolder As String = ""
    ''' <summary>
    ''' The registered name, taken from the registration file.
    ''' </summary>
    Public sValidName As String = ""

    ''' <summary>
    ''' Maps a fixed Windows path such as C:\AMPS_47\ to the same folder tree under the user's home
    ''' folder when not on Windows. On Windows the path stays as it is.
    ''' </summary>
    Public Function MapPath(ByVal sPath As String) As String
        If Path.DirectorySeparatorChar = "\"c Then Return sPath
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), sPath.Substring(3).Replace("\"c, "/"c))
    End Function
End Module
