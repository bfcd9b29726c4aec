Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports microsoft.win32
Imports System.Threading
Imports EasyTrim.Library
Imports Shell32.shell
Module modCommon

   '---------------------------------------------------------------------------------------
   ' Module    : modCommon
   ' Purpose   : Common declarations and functions
   '
   'File|Class        |Privacy|Function/Sub       |Return    |Parameter       |Comment
   '----|--------------|-------|-------------------|----------|----------------|------------------------------------------------
   '3   |modCommon     |Public |GetSysColor        |int       |nIndex as integer|Get Color scheme combination

   Public Declare Function GetSysColor Lib "user32" (ByVal nIndex As Integer) As Integer

   ''' <summary>
   ''' Auto lets the runtime pick the ANSI or Unicode entry point to match the string marshalling.
   ''' </summary>
   Private Declare Auto Function GetShortPathName Lib "kernel32.dll" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer

   Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002

   ''' <summary>
   ''' Module fields are set up on first access to the module, so these objects and forms exist once
   ''' and are shared by the whole application.
   ''' </summary>
   Public iniLibrary As XMLINI = New XMLINI

   Public fError As frmDataError = New frmDataError

   Public myFiles As clsFiles
   Public myFileList As List(Of clsFile)
   Public myFiles2 As clsFiles

   Public sMyDatabase As String = "MyMedia"

   Public Const COLOR_ACTIVECAPTION = 2
   Public Const COLOR_GRADIENTACTIVECAPTION = 27

   Public bSourceOnline As Boolean = False
   Public sSourcePath As String = ""
   Public bHelpBusy As Boolean = False
   Public bBulkHelpBusy As Boolean = False
   Public sDataEngine As String = ""
   Public iBufferCount As Long = 0
   Public bID3UseV1 As Boolean = False
   Public bAutoFireWizard As Boolean = False
   Public fSplash As frmSplash = New frmSplash
   Public bUseAMPSHighlight As Boolean = True
   Public bMinimizeTools As Boolean = False
   Public bUseSplashScreen As Boolean = True
   Public bRTL As Boolean = False
   Public bAutoArtist As Boolean = False
   Public bAutoAlbum As Boolean = False
   Public bAutoYear As Boolean = False
   Public bUseAMPSPreview As Boolean = False
   Public bDoSecondTry As Boolean = False


    Public bDoReload As Boolean = False
    Public myAudioMode As modCommon.AudioMode

    Public fAudio As frmAudio = New frmAudio
    Public iTotalRowsToRead As Integer = 0
    Public bLoadingDone As Boolean = False

   ''' <summary>
   ''' Values are stored as 16-bit Short.
   ''' </summary>
   Public Enum AudioMode As Short
      Mono = 0
      Stereo = 1
      MonoSplitLeft = 2
      MonoSplitRight = 3
   End Enum

   '---------------------------------------------------------------------------------------
   ' Structure : MediaFileTag
   ' Purpose   : Database media file tag structure
   '
    Public Structure MediaFileTag
        Dim Tag As String
        Dim Stamp As DateTime
        Dim Artist As String
        Dim Title As String
        Dim Album As String
        Dim Year As String
        Dim Genre As String
        Dim Track As String
        Dim Comment As String
        Dim BPM As String
        Dim BitRate As String
        Dim Channels As String
        Dim Encoder As String
        Dim FileFormat As String
        Dim FileLength As Long
    End Structure

   '---------------------------------------------------------------------------------------
   ' Structure : MediaFileObject
   ' Purpose   : Database media file object structure
   '
   'File|Class        |Privacy|Function/Sub       |Return    |Parameter       |Comment
   '----|--------------|-------|-------------------|----------|----------------|------------------------------------------------
   '13  |modCommon     |MediaFileObject           |Valid       |int       |1 = valid data
   '14  |modCommon     |MediaFileObject           |FilePath    |string    |drive & file path
   '15  |modCommon     |MediaFileObject           |FileName    |string    |file name
   '16  |modCommon     |MediaFileObject           |FileEXT     |string    |file extension
   '17  |modCommon     |MediaFileObject           |Created     |date      |created
   '18  |modCommon     |MediaFileObject           |Modified    |date      |date
   '19  |modCommon     |MediaFileObject           |FileSize    |long      |length
   Public Structure MediaFileObject
      Dim Valid As Integer
      Dim FilePath As String
      Dim FileName As String
      Dim FileExt As String
      Dim Created As Date
      Dim Modified As Date
      Dim FileSize As Long
   End Structure

   '---------------------------------------------------------------------------------------
   ' Function  : GetSafePath
   ' Purpose   : Get safe path name to avoid file I/O errors
   '
   'File|Class        |Privacy|Function/Sub       |Return    |Parameter        |Comment
   '----|--------------|-------|-------------------|----------|-----------------|------------------------------------------------
   '23  |modCommon		  |Public |GetSafePath				  |String    |sourcePath as String|


   '---------------------------------------------------------------------------------------
   ' Procedure : GetFileSize
   ' Purpose   : Format file size
   '
   'File|Class        |Privacy|Function/Sub       |Return    |Parameter       |Comment
   '----|--------------|-------|-------------------|----------|----------------|------------------------------------------------
   '26  |modCommon     |Public |GetFileSize        |String    |varSize as string|

   Public Function GetFileSize(ByVal varSize As String) As String
		' The string is converted to a number before dividing, so a non-numeric value throws. The
		' format always gives three decimals, e.g. 5242880 gives "5.000 MB", 1536000 gives "1.465
		' MB" and 0 gives "0.000 MB".
		Return Format$(varSize / 1024 / 1024, "###0.000") & " MB"
	End Function

	Public Function GetSafePath(ByVal sourcePath As String) As String
		Dim pathBuffer As String
		Dim bufferLength As Integer
		Dim safePath As String

		' Other systems have no short names: the path is safe as it is.
		If Path.DirectorySeparatorChar <> "\"c Then Return sourcePath

		' The API fills this preallocated buffer in place, so it must be sized before the call.
		' Its length is passed as the third argument.
		pathBuffer = Space(100)
		bufferLength = 100

		' The return value is the count of characters written, and zero on failure. Zero makes
		' Left return an empty string. A result above the buffer size is the size needed, so the
		' buffer is enlarged and the call repeated.
		bufferLength = GetShortPathName(sourcePath, pathBuffer, bufferLength)
		If bufferLength > 100 Then
			pathBuffer = Space(bufferLength)
			bufferLength = GetShortPathName(sourcePath, pathBuffer, bufferLength)
		End If
		safePath = Left(pathBuffer, bufferLength)

		Return safePath

	End Function

	''' <summary>
	''' Maps a fixed Windows path such as C:\AMPS\xml\WeltaRel.xml to the same folder tree under the
	''' user's home folder when not on Windows. On Windows the path stays as it is.
	''' </summary>
	Public Function MapPath(ByVal sPath As String) As String
		If Path.DirectorySeparatorChar = "\"c Then Return sPath
		If sPath Like "[A-Za-z]:\*" Then sPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), sPath.Substring(3))
		Return sPath.Replace("\"c, "/"c)
	End Function

	Public Function IsMedia(ByVal file As String) As Boolean
		'Checks for Windows Media file
		file = file.ToLower()

	End Function


	<ThreadStatic()> Private sShellTargetPath As String

	'Media Player Launcher
	Public Sub MediaPlay(ByVal sTargetPath As String)

		'Plays the selected media file
		If sTargetPath <> Nothing Then
			' A thread start delegate takes no arguments, so the path is handed to DoShell through
			' this module field, which each thread holds its own copy of.
			Dim thrDoBackgroundShell As New System.Threading.Thread(Sub()
				sShellTargetPath = sTargetPath
				DoBackgroundShell()
			End Sub)
			' The launch runs on its own thread, so the caller does not wait for Process.Start. A
			' failure shows a message box from that thread and does not raise an exception to the
			' caller.
			thrDoBackgroundShell.Start()
		End If

	End Sub

	Private Sub DoBackgroundShell()
		DoShell()
	End Sub

	Private Sub DoShell()

		Try
			' Shell execution is the default here, so a media file opens in the program associated
			' with its extension.
			Process.Start(sShellTargetPath)
		Catch ex As Exception
			MsgBox("Unable to run " & sShellTargetPath, vbOKOnly, "File Error")
		End Try

	End Sub

	Private sShellTarget2 As String
	<ThreadStatic()> Private sShellTarget2Params As String

	'Media Player Launcher with parameters
	Public Sub MediaPlay2(ByVal sTargetPath As String, ByVal sTargetParams As String)

		'Plays the selected media file
		If sTargetPath <> Nothing Then
			' Both fields are set on the new thread, so DoShell2 reads the path and its parameters
			' together.
			Dim thrDoBackgroundShell As New System.Threading.Thread(Sub()
				sShellTargetPath = sTargetPath
				sShellTarget2Params = sTargetParams
				DoBackgroundShell2()
			End Sub)
			thrDoBackgroundShell.Start()
		End If

	End Sub

	Private Sub DoBackgroundShell2()
		DoShell2()
	End Sub

	Private Sub DoShell2()

		Try
			' The parameters are passed as the command-line argument string of the started
			' program.
			Process.Start(sShellTargetPath, sShellTarget2Params)
		Catch ex As Exception
			MsgBox("Unable to run " & sShellTargetPath, vbOKOnly, "File Error")
		End Try

	End Sub

End Module
