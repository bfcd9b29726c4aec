''' <summary>
''' Carries the title, message and extra details of one reported error.
''' </summary>
Public Class ErrorData
    Public Title As String
    Public Message As String
    Public Info As String
End Class
