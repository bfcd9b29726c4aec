Imports System.IO

''' <summary>
''' One media file of the library: its folder (Path), its name with the extension (Name), the
''' extension with its dot (ext, e.g. ".mp3"), size and times. Index is its ID in the database.
''' </summary>
Public Class clsFile
    Public Path As String = ""
    Public Name As String = ""
    Public ext As String = ""
    Public Bytes As Long
    Public dtCreated As DateTime
    Public dtModified As DateTime
    Public Index As Long
    Public Found As Boolean

    ''' <summary>
    ''' The database's Valid value: 0 for a file that was found, 1 for a missing one.
    ''' </summary>
    Public ReadOnly Property Valid() As Integer
        Get
            If Found Then Return 0
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' The folder and the name joined, e.g. "C:\Music" and "a.mp3" give "C:\Music\a.mp3".
    ''' </summary>
    Public ReadOnly Property FullPath() As String
        Get
            Return IO.Path.Combine(Path, Name)
        End Get
    End Property

    ''' <summary>
    ''' Fills the record from the file system's entry of the file.
    ''' </summary>
    Public Sub GetFSO(ByVal fi As FileInfo)
        Path = fi.DirectoryName
        Name = fi.Name
        ext = fi.Extension
        Found = fi.Exists
        Bytes = fi.Length
        dtCreated = fi.CreationTime
        dtModified = fi.LastWriteTime
    End Sub
End Class
