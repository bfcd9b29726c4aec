Module modTasks
    ''' <summary>
    ''' True for a revoked licence key. Revoked keys are the items of the Blocked section of
    ''' SYMEDOR.xml, keyed by the licence key.
    ''' </summary>
    Public Function IsBlocked(ByVal key As String) As Boolean
        Return iniSYMEDOR.GetSetting("Blocked", key, "") <> ""
    End Function
End Module
