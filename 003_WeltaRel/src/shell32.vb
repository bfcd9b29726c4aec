' Opens the Windows shell Properties dialog for a file. It fills a SHELLEXECUTEINFO record with
' the path, the "properties" verb and a mask, then passes it by reference to ShellExecuteEx.
Imports System.Runtime.InteropServices
Public Module shell32

   Private Const SW_SHOW As Integer = 5

   Private Declare Function ShellExecuteEx Lib "shell32.dll" (ByRef s As SHELLEXECUTEINFO) As Integer

   Private Const SEE_MASK_INVOKEIDLIST As Integer = &HC
   Private Structure SHELLEXECUTEINFO
      Dim cbSize As Integer
      Dim fMask As Integer
      Dim hwnd As IntPtr
      <MarshalAs(UnmanagedType.LPTStr)> Dim lpVerb As String
      <MarshalAs(UnmanagedType.LPTStr)> Dim lpFile As String
      <MarshalAs(UnmanagedType.LPTStr)> Dim lpParameters As String
      <MarshalAs(UnmanagedType.LPTStr)> Dim lpDirectory As String
      Dim nShow As Integer
      Dim hInstApp As IntPtr
      Dim lpIDList As IntPtr
      <MarshalAs(UnmanagedType.LPTStr)> Dim lpClass As String
      Dim hkeyClass As IntPtr
      Dim dwHotKey As Integer
      Dim hIcon As IntPtr
      Dim hProcess As IntPtr
   End Structure

	Sub DisplayFileProperties(ByVal sFullFileAndPathName As String)
		Dim info As New SHELLEXECUTEINFO
		' The shell API checks cbSize against the marshalled size of the structure, so it must be
		' set before the call.
		info.cbSize = Marshal.SizeOf(info)
		info.lpFile = sFullFileAndPathName
		info.nShow = SW_SHOW
		' The invoke-ID-list mask lets the shell run verbs such as "properties" that context menu
		' handlers supply.
		info.fMask = SEE_MASK_INVOKEIDLIST
		info.lpVerb = "properties"
		ShellExecuteEx(info)
	End Sub
End Module
