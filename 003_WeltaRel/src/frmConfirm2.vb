''' <summary>
''' Empty form class with no behaviour defined in this code.
''' </summary>
Public Class frmConfirm2

End Class
