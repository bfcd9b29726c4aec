''' <summary>
''' Forwards messages to the debugger output, through either an instance or a shared call.
''' </summary>
Public Class DebugLog

	Public Sub Tick(ByVal message As String)
		Debug.Print(message)
	End Sub

    Public Shared Sub Print(ByVal message As String)
        Debug.Print(message)
	End Sub
End Class
