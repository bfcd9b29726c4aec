''' <summary>
''' The files a folder scan finds.
''' </summary>
Public Class clsFiles
    Inherits List(Of clsFile)
End Class
