''' <summary>
''' A modeless "please wait" notice; the caller sets lblInfo, shows it over its window and closes it
''' when the work is done.
''' </summary>
Public Class frmNotify

End Class
