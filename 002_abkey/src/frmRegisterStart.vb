''' <summary>
''' Asks whether to start the registration. lblInfo2 tells why it is needed; OK opens the
''' wizard, Cancel ends the program.
''' </summary>
Public Class frmRegisterStart

End Class
