Imports System.Runtime.InteropServices
Imports System.Threading
Imports Infragistics.Win.Misc

Module modCommon
    Public Enum AudioMode As Int16
        Mono = 0
        Stereo = 1
        ''' <summary>
        ''' These take the next values: MonoSplitLeft is 2 and MonoSplitRight is 3.
        ''' </summary>
        MonoSplitLeft
        MonoSplitRight
    End Enum
    Public iniAmpsFx As New XMLINI
    Public sBasePath As String

    <ThreadStatic()> Private sShellTargetPath As String

    Public bUseDJLogo As Boolean = False
    Public bRTL As Boolean = False

    Public myAudioMode As AudioMode

    Public Const HKEY_LOCAL_MACHINE As Int32 = &H80000002

    ''' <summary>
    ''' Maps a fixed Windows path such as C:\AMPS\fx\ to the same folder tree under the user's home
    ''' folder when not on Windows, with / between its folders. On Windows the path stays as it is.
    ''' </summary>
    Public Function MapPath(ByVal sPath As String) As String
        If IO.Path.DirectorySeparatorChar = "\"c Then Return sPath
        If sPath Like "[A-Za-z]:\*" Then sPath = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "/" & sPath.Substring(3)
        Return sPath.Replace("\"c, "/"c)
    End Function

    Private Declare Auto Function GetShortPathName Lib "kernel32.dll" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Int32) As Int32
    Public Function GetSafePath(ByVal sourcePath As String) As String
        Dim result As String
        Dim resultLen As Int32
        ' Define a string to store the short path name.
        Dim ShortPath As String

        ' kernel32 is there only on Windows. Elsewhere a path is its own short form, and a path
        ' that does not exist fails as the call does.
        If IO.Path.DirectorySeparatorChar <> "\"c Then
            If IO.File.Exists(sourcePath) Then Return sourcePath
            Return ""
        End If

        ' Get short path name
        ShortPath = Space(100)
        resultLen = GetShortPathName(sourcePath, ShortPath, 100)
        If resultLen > 100 Then
            ' Buffer too small: the call returned the needed size, so retry with that size.
            ShortPath = Space(resultLen)
            resultLen = GetShortPathName(sourcePath, ShortPath, resultLen)
        End If
        ' A failed call returns length 0, so the result is "". This happens for example when the
        ' path does not exist.
        result = Left(ShortPath, resultLen)

        Return result

    End Function
    Public Function ParseGraphic(ByVal strPath As String) As String
        Dim strSys As String

        strSys = iniAmpsFx.GetSetting("General/RootPath", "C:\AMPS\")
        strSys = MapPath(strSys & "fx\graphics\")

        ' lowercase
        strSys = strSys.ToLower
        strPath = strPath.ToLower

        ' Replace
        If strPath.StartsWith(strSys) Then
            strPath = strPath.Replace(strSys, "")
        End If

        Return strPath

    End Function

    Public Function PlayTimeFormat(ByVal iSeconds As Long) As String
        Dim result As String

        If iSeconds < 1 Then
            result = "0:00"
        ElseIf iSeconds > 3599 Then
            ' Worked examples: 59 gives "0:59", 125 gives "2:05", 3725 gives "1:02:05". Zero and
            ' negative values give "0:00".
            result = String.Format("{0:0}", Int(iSeconds / 3600)) & ":" & _
                String.Format("{0:00}", Int((iSeconds Mod 3600) / 60)) & ":" & _
                String.Format("{0:00}", iSeconds Mod 60)
        Else
            result = String.Format("{0:0}", Int(iSeconds / 60)) & ":" & _
                String.Format("{0:00}", iSeconds Mod 60)
        End If

        Return result
    End Function

    ' Check supporting directory structure
    Public Sub CheckPaths()
        Dim sRootPath As String

        ' Root Path
        sRootPath = iniAmpsFx.GetSetting("General/RootPath", "C:\AMPS\")
        ' Make if needed
        Call CheckMakePath(sRootPath)
        ' FX
        Call CheckMakePath(sRootPath & "fx\")
        Call CheckMakePath(sRootPath & "fx\graphics\")
        Call CheckMakePath(sRootPath & "fx\sounds\")
        Call CheckMakePath(sRootPath & "fx\xml\")

    End Sub
    Public Sub CheckMakePath(ByVal sPath As String)
        sPath = MapPath(sPath)
        If My.Computer.FileSystem.DirectoryExists(sPath) = False Then
            MkDir(sPath)
        End If
    End Sub
    Public Sub MediaPlay(ByVal sTargetPath As String)
        Dim NewThread As Thread

        ' Invalid path
        If sTargetPath = Nothing Then
            Exit Sub
        End If

        ' Create new thread; it sets its own copy of the target path
        NewThread = New Thread(Sub()
                                   sShellTargetPath = sTargetPath
                                   DoBackgroundShell()
                               End Sub)
        ' Start the new thread
        NewThread.Start()

    End Sub
    Private Sub DoBackgroundShell()
        ' Do the shell
        DoShell()
    End Sub
    Private Sub DoShell()
        Try
            ' Runs off the UI thread, and a failure is reported from that thread.
            Process.Start(sShellTargetPath)
        Catch myError As Exception
            ' Let the user know the file is missing
            MsgBox("Unable to run " & sShellTargetPath, , "File Error")
        End Try
    End Sub
    Public Function ParseName(ByVal value As String) As String
        Dim localName As String
        Dim pPos As Int32
        Dim sPos As Int32
        Dim newName As String


        ' Get localname
        localName = ""
        ' newName
        newName = ""
        ' Look for a period
        pPos = value.LastIndexOf(".")
        ' Must be 7 characters or less
        If (pPos > 0) AndAlso ((value.Length - pPos) <= 7) Then
            ' Get localname
            localName = value.Substring(pPos + 1, (value.Length - pPos - 1))
            ' Truncate from value
            value = value.Substring(0, pPos)
        End If

        ' Look for backslash
        pPos = value.LastIndexOf("\")
        sPos = value.LastIndexOf("/")
        ' Take greater of the two
        If sPos > pPos Then
            pPos = sPos
        End If
        ' Must be more than first character
        If pPos > 0 Then
            ' Get newName
            newName = value.Substring(pPos + 1, (value.Length - pPos - 1))
            ' Truncate from value
            value = value.Substring(0, pPos)
        End If

        ' Returns just the bare file name: "C:\fx\sounds\boom.wav" gives "boom". With no slash, or
        ' a slash only at position 0, it returns "".
        Return newName

    End Function

    Public Function StyleButtons(ByVal iStyle As Int32) As Infragistics.Win.UIElementButtonStyle
        Dim result As Infragistics.Win.UIElementButtonStyle

        ' Style Method 1
        Select Case iStyle
            Case 2
                result = CType(18, Infragistics.Win.UIElementButtonStyle)
            Case 3
                result = CType(17, Infragistics.Win.UIElementButtonStyle)
            Case 4
                result = CType(12, Infragistics.Win.UIElementButtonStyle)
            Case 5
                result = CType(19, Infragistics.Win.UIElementButtonStyle)
            Case 6
                result = CType(10, Infragistics.Win.UIElementButtonStyle)
            Case 7
                result = CType(13, Infragistics.Win.UIElementButtonStyle)
            Case 8
                result = CType(2, Infragistics.Win.UIElementButtonStyle)
            ' Any style number outside 2 to 8 gets this value.
            Case Else
                result = CType(16, Infragistics.Win.UIElementButtonStyle)
        End Select

        Return result
    End Function
End Module
