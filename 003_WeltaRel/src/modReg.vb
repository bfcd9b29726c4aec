''' <summary>
''' Reads and writes string settings through iniLibrary. Both routines use only the last
''' backslash-separated segment of the key path as the section name. fnGetRegKey returns the default
''' whenever the stored value comes back empty.
''' </summary>
Module modReg

    Public Enum enRegRoot
        HKEY_CURRENT_USER = &H80000001
        HKEY_LOCAL_MACHINE = &H80000002
    End Enum

    Public Function fnGetRegKey(ByVal enRoot As enRegRoot, _
                            ByVal sKey As String, _
                            ByVal sItem As String, _
                            ByVal sDef As String) As String
        Dim sRes As String = ""
        Dim sParse As String = ""

        ' For "Software\App\Options" the section is "Options"; a key without a backslash is used
        ' whole.
        If sKey.Contains("\") Then
            sParse = sKey.Substring(sKey.LastIndexOf("\") + 1)
        Else
            sParse = sKey
        End If
        sRes = iniLibrary.GetSetting(sParse, sItem, sDef)
        ' An empty string from GetSetting also falls back to sDef, so a stored empty value can't
        ' be read back as empty.
        If sRes = "" Then
            sRes = sDef
        End If
        fnGetRegKey = sRes
    End Function

    Public Sub fnSaveRegKey(ByVal enRoot As modReg.enRegRoot, _
                            ByVal sKey As String, _
                            ByVal sItem As String, _
                            ByVal sVal As String)
        Dim sParse As String = ""
        If sKey.Contains("\") Then
            ' Same segment rule as fnGetRegKey, so a value saved here is read back under the same
            ' section name.
            sParse = sKey.Substring(sKey.LastIndexOf("\") + 1)
        Else
            sParse = sKey
        End If
        iniLibrary.SaveSetting(sParse, sItem, sVal)
    End Sub

End Module
