' Reads and writes string values under a backslash-separated key path in the current-user or
' local-machine hive. fnGetRegKey walks the path read-only through fnGetSubKey and falls back to a
' default value. fnSaveRegKey walks the path through fnGetAddSubKey, creating any missing
' segments, and then sets the value. Both walkers handle one segment per recursive call and close
' each intermediate key on the way back out. Only the final key is returned, and the caller closes
' it.
Imports Microsoft.Win32

Module modReg
    Public Enum enRegRoot
        HKEY_CURRENT_USER = &H80000001
        HKEY_LOCAL_MACHINE = &H80000002
    End Enum

    ''' <summary>
    ''' Compares the sub-key names without regard to case. The loop runs one step past the last
    ''' index so that i = SubKeyCount ends it. A key with no sub-keys returns False without
    ''' indexing.
    ''' </summary>
    Private Function fnSubKeyExist(ByVal regKey As RegistryKey, _
                                  ByVal strSubKey As String) As Boolean
        Dim i As Integer
        Dim bTemp As Boolean = False

        For i = 0 To regKey.SubKeyCount
            If (bTemp Or (i = regKey.SubKeyCount)) Then Exit For
            bTemp = (regKey.GetSubKeyNames()(i).ToLower = _
                          strSubKey.ToLower)
        Next

        fnSubKeyExist = bTemp
    End Function

    ''' <summary>
    ''' Uses the same case-insensitive scan as fnSubKeyExist, applied to value names.
    ''' </summary>
    Private Function fnValueExist(ByVal regKey As RegistryKey, _
                                  ByVal strValueName As String) As Boolean
        Dim i As Integer
        Dim bTemp As Boolean = False

        For i = 0 To regKey.ValueCount
            If (bTemp Or (i = regKey.ValueCount)) Then Exit For
            bTemp = (regKey.GetValueNames()(i).ToLower = _
                          strValueName.ToLower)
        Next

        fnValueExist = bTemp
    End Function

    ''' <summary>
    ''' Returns Nothing as soon as any segment is missing. Example: for "Software\App\Prefs",
    ''' Software is opened, then App, then Prefs. Prefs is returned, and App and Software are closed
    ''' as the recursion unwinds.
    ''' </summary>
    Private Function fnGetSubKey(ByVal regKey As RegistryKey, ByVal strKey As String) As RegistryKey
        Dim keyRoot As RegistryKey

        ' Only the first path segment is opened here. The rest of the path is opened by a
        ' recursive call.
        If InStr(strKey, "\") > 0 Then
            keyRoot = regKey.OpenSubKey(Left(strKey, InStr(strKey, "\") - 1))
            If Not keyRoot Is Nothing Then
                Dim keyPart As RegistryKey = keyRoot
                keyRoot = fnGetSubKey(keyPart, Mid(strKey, InStr(strKey, "\") + 1))
                keyPart.Close()
            End If
        Else
            keyRoot = regKey.OpenSubKey(strKey)
        End If
        fnGetSubKey = keyRoot
    End Function

    Private Function fnGetAddSubKey(ByVal regKey As RegistryKey, _
                             ByVal strKey As String) As RegistryKey
        Dim keyRoot As RegistryKey
        Dim keyPart As RegistryKey

        ' Unlike fnGetSubKey, every segment is opened writable or created, so the key it returns
        ' can take SetValue. The existence check decides between OpenSubKey and CreateSubKey.
        If InStr(strKey, "\") > 0 Then
            '-----------------Sub keys exist in that format
            If fnSubKeyExist(regKey, Left(strKey, InStr(strKey, "\") - 1)) Then
                keyPart = regKey.OpenSubKey(Left(strKey, InStr(strKey, "\") - 1), True)
            Else
                keyPart = regKey.CreateSubKey(Left(strKey, InStr(strKey, "\") - 1))
            End If
            keyRoot = fnGetAddSubKey(keyPart, Mid(strKey, InStr(strKey, "\") + 1))
            keyPart.Close()
        Else
            '-----------------No subkeys
            If fnSubKeyExist(regKey, strKey) Then
                keyRoot = regKey.OpenSubKey(strKey, True)
            Else
                keyRoot = regKey.CreateSubKey(strKey)
            End If
        End If
        fnGetAddSubKey = keyRoot
    End Function

    ''' <summary>
    ''' Returns strDef when the key path is missing, when the value is absent (CStr of Nothing gives
    ''' an empty string) or when the stored value is empty. Any other value comes back converted by
    ''' CStr.
    ''' </summary>
    Public Function fnGetRegKey(ByVal enRoot As enRegRoot, _
                           ByVal strKey As String, _
                           ByVal strItem As String, _
                           ByVal strDef As String) As String

        Dim regKey As RegistryKey = Nothing
        Dim strData As String

        Select Case enRoot
            Case enRegRoot.HKEY_CURRENT_USER
                regKey = fnGetSubKey(Registry.CurrentUser, strKey)
            Case enRegRoot.HKEY_LOCAL_MACHINE
                regKey = fnGetSubKey(Registry.LocalMachine, strKey)
        End Select

        If regKey Is Nothing Then
            strData = ""
        Else
            strData = CStr(regKey.GetValue(strItem))
            regKey.Close()
        End If
        If strData = "" Then strData = strDef
        fnGetRegKey = strData
    End Function

    Public Sub fnSaveRegKey(ByVal enRoot As enRegRoot, _
                           ByVal strKey As String, _
                           ByVal strItem As String, _
                           ByVal strVal As String)

        Dim regKey As RegistryKey = Nothing

        Select Case enRoot
            Case enRegRoot.HKEY_CURRENT_USER
                regKey = fnGetAddSubKey(Registry.CurrentUser, strKey)
            Case enRegRoot.HKEY_LOCAL_MACHINE
                regKey = fnGetAddSubKey(Registry.LocalMachine, strKey)
        End Select
        ' Stores the value as a string, which fnGetRegKey reads back through CStr.
        regKey.SetValue(strItem, strVal)
        regKey.Close()
    End Sub
End Module
