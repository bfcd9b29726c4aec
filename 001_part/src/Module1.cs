/*
 * Bridges a sound-playing ActiveX control to native MFC, ATL, multimedia, audio-library and C
 * runtime routines, and also holds the startup and shutdown machinery of the mixed-mode module.
 * The extern declarations bind native entry points, and the helper methods reach into native
 * objects at fixed byte offsets, so each offset must match the native layout. Control methods
 * convert speed and volume values and then forward requests to the play list embedded at offset
 * 544 of the control. Play-info methods fill an embedded dws_DPLAY_T block before calling
 * dws_DSetInfo. The startup half tracks progress markers, a lock reference count and exit-callback
 * tables stored as encoded pointers, and DomainUnload and Cleanup decrement a shared counter so
 * the final teardown step runs when it reaches 0.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.InteropServices;
using System.Security;
using System.Threading;

internal partial class Module1
{
	/// <summary>
	/// Paired with EncodePointer. The exit-callback tables keep their begin and end pointers
	/// encoded, so _atexit_helper decodes them here before doing arithmetic on them and encodes
	/// them again after any change.
	/// </summary>
	[DllImport("KERNEL32.dll")]
	[ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
	[SuppressUnmanagedCodeSecurity]
	[SecurityCritical]
	public unsafe static extern void* DecodePointer(void* Ptr);

	[DllImport("KERNEL32.dll")]
	[SecurityCritical]
	[ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void* EncodePointer(void* Ptr);

/// <summary>
/// The declarations from here on bind native routines that take raw pointers. The ThisCall ones
/// take the native object as p0, so callers cast their own object pointer to the expected base
/// type, as AppDestroy does for WinAppDestroy.
/// </summary>
[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void StringConcatenate(global::ATL.w* p0, sbyte* p1, int p2, sbyte* p3, int p4);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.v* StringConstruct(global::ATL.v* p0, global::ATL.IAtlStringMgr* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.IAtlStringMgr* StringGetManager(global::ATL.v* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern sbyte* StringGetText(global::ATL.w* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int AfxOleUnregisterTypeLib(_GUID* p0, ushort p1, ushort p2, uint p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int AfxInitHelper(int p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern AFX_MODULE_STATE* AfxGetModuleState();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int AfxOleRegisterTypeLib(HINSTANCE__* p0, _GUID* p1, sbyte* p2, sbyte* p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void MaintainStateDestroy(AFX_MAINTAIN_STATE2* p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern AFX_MODULE_STATE* AfxGetStaticModuleState();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern AFX_MAINTAIN_STATE2* MaintainStateConstruct(AFX_MAINTAIN_STATE2* p0, AFX_MODULE_STATE* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int ControlModuleExitInstance(global::COleControlModule* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int ControlModuleInitInstance(global::COleControlModule* p0);

/// <summary>
/// Releases memory that came from malloc. DataSourceSetSpeed, InputDelete and the output helpers
/// use it for buffers they hold by raw address.
/// </summary>
[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void free(void* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern sbyte* strncpy(sbyte* p0, sbyte* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int VerQueryValueA(void* p0, sbyte* p1, void** p2, uint* p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.v* StringAssign(global::ATL.v* p0, global::ATL.v* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void StringDestroy(global::ATL.v* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int StringGetLength(global::ATL.w* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern sbyte* StringGetBufferOfLength(global::ATL.w* p0, int p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int StringToInt(sbyte* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.v* StringConstruct(global::ATL.v* p0, sbyte* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int GetFileVersionInfoA(sbyte* p0, uint p1, uint p2, void* p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* malloc(uint p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint GetFileVersionInfoSizeA(sbyte* p0, uint* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void WinAppDestroy(global::CWinApp* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CWinApp* WinAppConstruct(global::CWinApp* p0, sbyte* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void DeleteArray(void* p0);

/// <summary>
/// Native scalar delete. OperatorDelete wraps it so that its address can be passed to the unwind
/// helper when a constructor throws.
/// </summary>
[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void delete(void* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern sbyte StringGetAt(global::ATL.w* p0, int p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.v* StringConstruct(global::ATL.v* p0, byte* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int StringFind(global::ATL.v* p0, sbyte* p1, int p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.v* StringMid(global::ATL.v* p0, global::ATL.v* p1, int p2, int p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern char* StringAllocSysString(global::ATL.v* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int EnableWindow(HWND__* p0, int p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint ArchiveRead(global::CArchive* p0, void* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void AfxThrowArchiveException(int p0, sbyte* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ArchiveWrite(global::CArchive* p0, void* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CPlex* PlexCreate(global::CPlex** p0, uint p1, uint p2);

/// <summary>
/// Frees a whole chain of node blocks in one call. The RemoveAll helpers call it on the block
/// pointer at offset 20 and then zero that field.
/// </summary>
[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void PlexFreeDataChain(global::CPlex* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint ArchiveReadCount(global::CArchive* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ArchiveWriteCount(global::CArchive* p0, uint p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void AfxThrowInvalidArgException();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint dws_3DSetWorld(dws_3DWORLD* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int KillTimer(HWND__* p0, uint p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ControlOnDestroy(global::COleControl* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int ControlOnCreate(global::COleControl* p0, tagCREATESTRUCTA* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void Sleep(uint p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint WaitForMultipleObjects(uint p0, void** p1, int p2, uint p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint GetCurrentThreadId();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint GetCurrentProcessId();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int ControlSetTimer(global::COleControl* p0, uint p1, uint p2, int p3);

/// <summary>
/// CtrlShutdownSound calls dws_DClear before this one and turns a nonzero result into 1.
/// </summary>
[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint dws_Kill();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint dws_DClear();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint dws_ErrNo();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint dws_DSPRegister(sbyte* p0, uint* p1, void* p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint dws_Init(dws_DETECTRESULTS* p0, dws_IDEAL* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint dws_DetectHardWare(dws_DETECTRESULTS* p0);

/// <summary>
/// The volume helpers send the same 0–65535 level for both channels, plus a third selector argument
/// of 3 or 1.
/// </summary>
[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint dws_VSetVol(uint p0, uint p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int RegCloseKey(HKEY__* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int RegSetValueExA(HKEY__* p0, sbyte* p1, uint p2, uint p3, byte* p4, uint p5);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int RegCreateKeyExA(HKEY__* p0, sbyte* p1, uint p2, sbyte* p3, uint p4, uint p5, _SECURITY_ATTRIBUTES* p6, HKEY__** p7, uint* p8);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint dws_DUnPause();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void OutputDebugStringA(sbyte* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.v* StringAssign(global::ATL.v* p0, sbyte* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint dws_DPause();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint dws_VGetVol(uint* p0, uint* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int CloseHandle(void* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int ReadFile(void* p0, void* p1, uint p2, uint* p3, _OVERLAPPED* p4);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* CreateFileA(sbyte* p0, uint p1, uint p2, _SECURITY_ATTRIBUTES* p3, uint p4, uint p5, void* p6);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint CmdTargetRelease(global::CCmdTarget* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.v* StringConstruct(global::ATL.v* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.v* StringConstruct(global::ATL.v* p0, global::ATL.v* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern tm* _localtime64(long* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern long _time64(long* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int CryptVerifyMessageSignature(_CRYPT_VERIFY_MESSAGE_PARA* p0, uint p1, byte* p2, uint p3, byte* p4, uint* p5, _CERT_CONTEXT** p6);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int fclose(_iobuf* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint fread(void* p0, uint p1, uint p2, _iobuf* p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int ferror(_iobuf* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void rewind(_iobuf* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int ftell(_iobuf* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int fseek(_iobuf* p0, int p1, int p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern _iobuf* fopen(sbyte* p0, sbyte* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int DialogOnInitDialog(global::CDialog* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void DialogDestroy(global::CDialog* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CDialog* DialogConstruct(global::CDialog* p0, uint p1, global::CWnd* p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ControlOnResetState(global::COleControl* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ControlDoPropExchange(global::COleControl* p0, global::CPropExchange* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int Ellipse(HDC__* p0, int p1, int p2, int p3, int p4);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* GetStockObject(int p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CGdiObject* GdiObjectFromHandle(void* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int FillRect(HDC__* p0, tagRECT* p1, HBRUSH__* p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint WaitForSingleObject(void* p0, uint p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ControlInitializeIIDs(global::COleControl* p0, _GUID* p1, _GUID* p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void EventDestroy(global::CEvent* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CEvent* EventConstruct(global::CEvent* p0, int p1, int p2, sbyte* p3, _SECURITY_ATTRIBUTES* p4);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ControlDestroy(global::COleControl* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::COleControl* ControlConstruct(global::COleControl* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern char* SysAllocString(char* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int AfxVerifyLicFile(HINSTANCE__* p0, sbyte* p1, char* p2, uint p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int AfxOleUnregisterClass(_GUID* p0, sbyte* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int AfxOleRegisterControlClass(HINSTANCE__* p0, _GUID* p1, sbyte* p2, uint p3, uint p4, int p5, uint p6, _GUID* p7, ushort p8, ushort p9);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void __CxxUnregisterExceptionObject(void* p0, int p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern int __CxxQueryExceptionSize();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int __CxxDetectRethrow(void* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int __CxxRegisterExceptionObject(void* p0, void* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint GetTickCount();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CTypeLibCache* AfxGetTypeLibCache(_GUID* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int LoadRegTypeLib(_GUID* p0, ushort p1, ushort p2, uint p3, ITypeLib** p4);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern CRuntimeClass* ControlRuntimeClass();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* @new(uint p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ObjectFactoryDestroy(global::COleObjectFactory* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::COleObjectFactory* ObjectFactoryConstruct(global::COleObjectFactory* p0, _GUID* p1, CRuntimeClass* p2, int p3, sbyte* p4);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int SetEvent(void* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CSyncObject* SyncObjectConstruct(global::CSyncObject* p0, sbyte* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void SyncObjectDestroy(global::CSyncObject* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void DeleteCriticalSection(_RTL_CRITICAL_SECTION* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void EnterCriticalSection(_RTL_CRITICAL_SECTION* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void LeaveCriticalSection(_RTL_CRITICAL_SECTION* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int InitializeCriticalSectionAndSpinCount(_RTL_CRITICAL_SECTION* p0, uint p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint GetLastError();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void AfxThrowMemoryException();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void AfxThrowOleException(int p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int DialogCreate(global::CDialog* p0, sbyte* p1, global::CWnd* p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void DDP_PostProcessing(global::CDataExchange* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void PropertyPageDestroy(global::COlePropertyPage* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::COlePropertyPage* PropertyPageConstruct(global::COlePropertyPage* p0, uint p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int AfxOleRegisterPropertyPageClass(HINSTANCE__* p0, _GUID* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern CRuntimeClass* PropertyPageRuntimeClass();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint acmStreamConvert(HACMSTREAM__* p0, tACMSTREAMHEADER* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint acmStreamPrepareHeader(HACMSTREAM__* p0, tACMSTREAMHEADER* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* NewArray(uint p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint acmStreamSize(HACMSTREAM__* p0, uint p1, uint* p2, uint p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint acmFormatSuggest(HACMDRIVER__* p0, tWAVEFORMATEX* p1, tWAVEFORMATEX* p2, uint p3, uint p4);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint acmMetrics(HACMOBJ__* p0, uint p1, void* p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint acmStreamOpen(HACMSTREAM__** p0, HACMDRIVER__* p1, tWAVEFORMATEX* p2, tWAVEFORMATEX* p3, wavefilter_tag* p4, uint p5, uint p6, uint p7);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* LocalAlloc(uint p0, uint p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void CmdTargetDestroy(global::CCmdTarget* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void AfxOleUnlockApp();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* LocalFree(void* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint acmStreamClose(HACMSTREAM__* p0, uint p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint acmStreamUnprepareHeader(HACMSTREAM__* p0, tACMSTREAMHEADER* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void AfxOleLockApp();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void CmdTargetEnableAutomation(global::CCmdTarget* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void CmdTargetOnFinalRelease(global::CCmdTarget* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CCmdTarget* CmdTargetConstruct(global::CCmdTarget* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern CRuntimeClass* CmdTargetRuntimeClass();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.v* StringPrepare(global::ATL.v* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_seek_frame(mpg123_handle_struct* p0, int p1, int p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_timeframe(mpg123_handle_struct* p0, double p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_position(mpg123_handle_struct* p0, int p1, int p2, int* p3, int* p4, double* p5, double* p6);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern sbyte* mpg123_strerror(mpg123_handle_struct* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_read(mpg123_handle_struct* p0, byte* p1, uint p2, uint* p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void mpg123_delete(mpg123_handle_struct* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_close(mpg123_handle_struct* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_length(mpg123_handle_struct* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_scan(mpg123_handle_struct* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_open(mpg123_handle_struct* p0, sbyte* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_param(mpg123_handle_struct* p0, mpg123_parms p1, int p2, double p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern sbyte* mpg123_plain_strerror(int p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern mpg123_handle_struct* mpg123_new(sbyte* p0, int* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_init();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mmioSeek(HMMIO__* p0, int p1, int p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint mmioAscend(HMMIO__* p0, _MMCKINFO* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mmioRead(HMMIO__* p0, sbyte* p1, int p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint mmioClose(HMMIO__* p0, uint p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint mmioDescend(HMMIO__* p0, _MMCKINFO* p1, _MMCKINFO* p2, uint p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern HMMIO__* mmioOpenA(sbyte* p0, _MMIOINFO* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern sbyte* StringGetBuffer(global::ATL.w* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int mpg123_getformat(mpg123_handle_struct* p0, int* p1, int* p2, int* p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int RegQueryValueExA(HKEY__* p0, sbyte* p1, uint* p2, uint* p3, byte* p4, uint* p5);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* GlobalAlloc(uint p0, uint p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* GlobalFree(void* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint dws_DPlay(dws_DPLAY_T* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint dws_DGetInfo(dws_DPLAY_T* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint dws_DSetInfo(dws_DPLAY_T* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int strncmp(sbyte* p0, sbyte* p1, uint p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern uint dws_DDiscard(uint p0, uint p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int fflush(_iobuf* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int _localtime64_s(tm* p0, long* p1);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern uint strftime(sbyte* p0, uint p1, sbyte* p2, tm* p3);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int fgetc(_iobuf* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int system(sbyte* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int AfxIsValidAddress(void* p0, uint p1, int p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int AfxIsValidString(sbyte* p0, int p1);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::ATL.CAtlComModule* ComModuleConstruct(global::ATL.CAtlComModule* p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ComModuleTerm(global::ATL.CAtlComModule* p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void ComModuleDestroy(global::ATL.CAtlComModule* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CException* ExceptionConstruct(global::CException* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void FileDestroy(global::CFile* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern global::CFile* FileConstruct(global::CFile* p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_play(global::XA_DecoderInfo* p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_output_set_control(global::XA_DecoderInfo* p0, global::XA_OutputControl* p1, uint p2);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_output_open(global::XA_DecoderInfo* p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_output_new(global::XA_DecoderInfo* p0, sbyte* p1, int p2);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_output_module_register(global::XA_DecoderInfo* p0, global::XA_OutputModule* p1);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_input_seek_to_time(global::XA_DecoderInfo* p0, float p1);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_input_close(global::XA_DecoderInfo* p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_input_open(global::XA_DecoderInfo* p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_input_new(global::XA_DecoderInfo* p0, sbyte* p1, int p2);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_input_module_register(global::XA_DecoderInfo* p0, global::XA_InputModule* p1);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_delete(global::XA_DecoderInfo* p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int decoder_new(global::XA_DecoderInfo** p0);

/// <summary>
/// Called with reason 1 by PostDllMainConstruct and with reason 0 by PostDllMainDestroy, in both
/// cases only when the module reports itself as a DLL.
/// </summary>
[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int InternalDllMain(HINSTANCE__* p0, uint p1, void* p2);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern int AfxIsModuleDll();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern HINSTANCE__* AfxGetInstanceHandleHelper();

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int RawDllMain(HINSTANCE__* p0, uint p1, void* p2);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern void* _getFiberPtrId();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void _amsg_exit(int p0);

[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void __security_init_cookie();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void _cexit();

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal unsafe static extern int __FrameUnwindFilter(_EXCEPTION_POINTERS* p0);

[DllImport("", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
[MethodImpl(MethodImplOptions.Unmanaged)]
[SuppressUnmanagedCodeSecurity]
internal static extern void terminate();

    /// <summary>
    /// Set to 1 by the first DomainUnload call through Interlocked.Exchange, so later calls skip
    /// the teardown. ResetUninitialized puts it back to 0.
    /// </summary>
    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int moduleUninitialized;

    /// <summary>
    /// Progress markers for each initialization phase. The Reset methods below return them to
    /// Unexecuted.
    /// </summary>
    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal static global::b.Progress.State nativeProgress;

    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal static bool nativeInitializedFlag;

    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal static global::b.Progress.State vtablesProgress;

    /// <summary>
    /// DomainUnload does nothing while this is 0. ResetEntered clears it.
    /// </summary>
    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int moduleEntered;

    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal static global::b.Progress.State perProcessProgress;

    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal static global::b.Progress.State perAppDomainProgress;

    /// <summary>
    /// Capacity, in entries, of the per-appdomain exit table. _initatexit_app_domain starts it at
    /// 32, which matches its 128-byte block of 4-byte entries.
    /// </summary>
    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal static uint __exit_list_size_app_domain;

    /// <summary>
    /// Begin and end of that table, both stored encoded by EncodePointer. When begin equals end, no
    /// callbacks are registered.
    /// </summary>
    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal unsafe static delegate*<void>* __onexitbegin_app_domain;

    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal unsafe static delegate*<void>* __onexitend_app_domain;

    /// <summary>
    /// Raw GCHandle value for the lock object. GetLockHandle turns it back into a boxed GCHandle,
    /// and SetLockObject clears it before handing a new object to bco.
    /// </summary>
    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal unsafe static void* lockHandle;

    /// <summary>
    /// Counts AddLockRef calls minus RemoveLockRef calls. When RemoveLockRef brings it to 0, bcq is
    /// called.
    /// </summary>
    [global::System.Runtime.CompilerServices.FixedAddressValueType]
    internal static int lockRefCount;

	/// <summary>
	/// Tears the application object down through the native CWinApp destructor. The pointer is only
	/// reinterpreted, so the object must begin with its CWinApp part.
	/// </summary>
	internal unsafe static void AppDestroy(CABAXApp* c)
	{
		WinAppDestroy((global::CWinApp*)c);
	}

	/// <summary>
	/// Uses the same CWinApp destructor, reached through the control-module pointer.
	/// </summary>
	internal unsafe static void ControlModuleDestroy(COleControlModule* c)
	{
		WinAppDestroy((global::CWinApp*)c);
	}

	/// <summary>
	/// Runs the base control-module initialization first and calls amk only when that reports
	/// success (nonzero). The base result is returned unchanged, so a failure skips amk and is
	/// passed back to the caller.
	/// </summary>
	internal unsafe static int AppInitInstance(CABAXApp* c)
	{
		int num = ControlModuleInitInstance((COleControlModule*)c);
		if (num != 0)
		{
			amk(c);
		}
		return num;
	}

	internal unsafe static int AppExitInstance(CABAXApp* c)
	{
		return ControlModuleExitInstance((COleControlModule*)c);
	}

	/// <summary>
	/// Fixed answers for the recovery queries: a ping interval of 5000, no recovery parameter and
	/// no restart flags, whatever the application object holds.
	/// </summary>
	internal unsafe static uint WinAppGetRecoveryPingInterval(CWinApp* c)
	{
		return 5000u;
	}

	internal unsafe static void* WinAppGetRecoveryParameter(CWinApp* c)
	{
		return null;
	}

	internal unsafe static uint WinAppGetRestartFlags(CWinApp* c)
	{
		return 0u;
	}

	/// <summary>
	/// Each Supports method tests one bit of the flag word at offset 172 and returns the masked
	/// bit, not 0 or 1. For a flag word of 0x30 this one returns 0x20 and
	/// SupportsReopenPreviousFiles returns 0x10, so callers must test for nonzero.
	/// </summary>
	internal unsafe static int WinAppSupportsRestoreAutosavedFiles(CWinApp* c)
	{
		return *(int*)((nint)c + 172) & 0x20;
	}

	internal unsafe static int WinAppSupportsReopenPreviousFiles(CWinApp* c)
	{
		return *(int*)((nint)c + 172) & 0x10;
	}

	internal unsafe static int WinAppSupportsAutosaveAtInterval(CWinApp* c)
	{
		return *(int*)((nint)c + 172) & 8;
	}

	internal unsafe static int WinAppSupportsAutosaveAtRestart(CWinApp* c)
	{
		return *(int*)((nint)c + 172) & 4;
	}

	internal unsafe static int WinAppSupportsApplicationRecovery(CWinApp* c)
	{
		return *(int*)((nint)c + 172) & 2;
	}

	internal unsafe static int WinAppSupportsRestartManager(CWinApp* c)
	{
		return *(int*)((nint)c + 172) & 1;
	}

	internal static int _AfxInitManaged()
	{
		return 0;
	}

	/// <summary>
	/// Wraps native delete in a managed method so that its address can be taken as a function
	/// pointer for ___CxxCallUnwindDelDtor in the CreateObject methods.
	/// </summary>
	internal unsafe static void OperatorDelete(void* p)
	{
		delete(p);
	}

	/// <summary>
	/// Serialization, validity checks and dumps are no-ops for these objects.
	/// </summary>
	internal unsafe static void ObjectSerialize(CObject* c, CArchive* ar)
	{
	}

	internal unsafe static void ObjectAssertValid(CObject* c)
	{
	}

	internal unsafe static void ObjectDump(CObject* c, CDumpContext* dc)
	{
	}

	/// <summary>
	/// Reads the data-source pointer at offset 648. With none attached the length is reported as
	/// -1; otherwise DataSourceGetLength supplies it.
	/// </summary>
	internal unsafe static int PlayInfoGetLength(DWPlayInfo* c)
	{
		uint num = (uint)(*(int*)((nint)c + 648));
		if (num == 0)
		{
			return -1;
		}
		return DataSourceGetLength((CDataSource*)num);
	}

	/// <summary>
	/// Runs the base object-factory destructor on the control factory.
	/// </summary>
	internal unsafe static void CtrlFactoryDestroy(CABAXCtrl.CABAXCtrlFactory* c)
	{
		ObjectFactoryDestroy((COleObjectFactory*)c);
	}

	internal unsafe static CObject* CtrlCreateObject()
	{
		CABAXCtrl* ptr = (CABAXCtrl*)@new(744u);
		bool constructed = false;
		CABAXCtrl* result;
		try
		{
			if (ptr != null)
			{
				result = aoo(ptr);
			}
			else
			{
				result = null;
			}
			constructed = true;
		}
		finally
		{
			if (!constructed)
			{
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), ptr);
			}
		}
		return (CObject*)result;
	}

	/// <summary>
	/// Names the native control class as the runtime-class parent. The other GetBaseClass methods
	/// follow the same pattern with their own parent class.
	/// </summary>
	internal unsafe static CRuntimeClass* CtrlGetBaseClass()
	{
		return ControlRuntimeClass();
	}

	internal unsafe static AFX_MSGMAP* CtrlGetMessageMap(CABAXCtrl* c)
	{
		return anx();
	}

	/// <summary>
	/// Constant answers that ignore c: control flags and activation policy are both 1, and the
	/// misc-status word is 131473.
	/// </summary>
	internal unsafe static uint CtrlGetControlFlags(CABAXCtrl* c)
	{
		return 1u;
	}

	internal unsafe static uint CtrlGetActivationPolicy(CABAXCtrl* c)
	{
		return 1u;
	}

	internal unsafe static uint CtrlGetMiscStatus(CABAXCtrl* c)
	{
		return 131473u;
	}

	/// <summary>
	/// Paints the control by filling the whole bounds rectangle with stock object 0 and then
	/// drawing an ellipse inscribed in the same rectangle. rcInvalid is not used, so every paint
	/// redraws the full bounds.
	/// </summary>
	internal unsafe static void CtrlOnDraw(CABAXCtrl* c, CDC* pdc, CRect* rcBounds, CRect* rcInvalid)
	{
		void* brushHandle;
		// GdiObjectFromHandle wraps the stock handle, and the handle is read back from offset 4 of
		// the wrapper. A null wrapper leaves a null brush for FillRect.
		CBrush* brush = (CBrush*)GdiObjectFromHandle(GetStockObject(0));
		if (brush == null)
		{
			brushHandle = null;
		}
		else
		{
			brushHandle = (void*)(*(int*)((nint)brush + 4));
		}
		// The device-context handle is at offset 4 of the CDC object. The rectangle's four ints
		// are read in left, top, right, bottom order for Ellipse, which is the Win32 RECT layout.
		FillRect((HDC__*)(*(int*)((nint)pdc + 4)), (tagRECT*)rcBounds, (HBRUSH__*)brushHandle);
		Ellipse((HDC__*)(*(int*)((nint)pdc + 4)), *(int*)rcBounds, *(int*)((nint)rcBounds + 4), *(int*)((nint)rcBounds + 8), *(int*)((nint)rcBounds + 12));
	}

	internal unsafe static void CtrlOnResetState(CABAXCtrl* c)
	{
		ControlOnResetState((COleControl*)c);
	}

	/// <summary>
	/// Returns the shared pe pointer. The control argument is ignored, so every instance reports
	/// the same text.
	/// </summary>
	internal unsafe static char* CtrlGetText(CABAXCtrl* c)
	{
		return pe;
	}

	/// <summary>
	/// The play list is embedded in the control at offset 544. This method and the other sound
	/// methods pass that inner address to awu, axd, axc and the rest, so the offset must match the
	/// native layout.
	/// </summary>
	internal unsafe static int CtrlStartSound(CABAXCtrl* c, short soundNum)
	{
		return awu((CPlayList*)((nint)c + 544), soundNum);
	}

	/// <summary>
	/// Always answers -1, whatever sound number is asked for.
	/// </summary>
	internal unsafe static int CtrlQuerySound(CABAXCtrl* c, short soundNum)
	{
		return -1;
	}

	/// <summary>
	/// Pauses all playback through dws_DPause and turns a nonzero result into 1.
	/// </summary>
	internal unsafe static int CtrlPauseAll(CABAXCtrl* c)
	{
		return (dws_DPause() != 0) ? 1 : 0;
	}

	internal unsafe static int CtrlFadeIn(CABAXCtrl* c, short soundNum, int time, int grain)
	{
		return axd((CPlayList*)((nint)c + 544), soundNum, time, grain);
	}

	internal unsafe static int CtrlFadeOut(CABAXCtrl* c, short soundNum, int time, int grain)
	{
		// Fade-out goes through axc with a final argument of 0. Fade-in goes through axd, which
		// takes no such argument.
		return axc((CPlayList*)((nint)c + 544), soundNum, time, grain, 0);
	}

	/// <summary>
	/// Only end fractions of exactly 0 or 100 are accepted on each channel. Any other value, such
	/// as 50 on the left, returns 0 without touching the play list.
	/// </summary>
	internal unsafe static int CtrlSetFadeOut(CABAXCtrl* c, short soundNum, short delayOutLeft, short delayOutRight, short endLVolFrac, short endRVolFrac)
	{
		if ((endLVolFrac == 0 || endLVolFrac == 100) && (endRVolFrac == 0 || endRVolFrac == 100))
		{
			return axh((CPlayList*)((nint)c + 544), soundNum, delayOutLeft, delayOutRight, endLVolFrac, endRVolFrac);
		}
		return 0;
	}

	/// <summary>
	/// The caller's speed is mapped through CtrlConvertSpeed before axg sees it. For example, a
	/// requested 80 reaches axg as 125.
	/// </summary>
	internal unsafe static int CtrlSetSpeed(CABAXCtrl* c, short soundNum, short speed)
	{
		speed = CtrlConvertSpeed(c, speed);
		return axg((CPlayList*)((nint)c + 544), soundNum, speed);
	}

	/// <summary>
	/// Each channel is scaled separately through CtrlConvertVolume, so 100 on the left and 50 on
	/// the right reach aww as 4096 and 2048.
	/// </summary>
	internal unsafe static int CtrlSetVolume(CABAXCtrl* c, short soundNum, short lvol, short rvol)
	{
		lvol = CtrlConvertVolume(c, lvol);
		rvol = CtrlConvertVolume(c, rvol);
		return aww((CPlayList*)((nint)c + 544), soundNum, lvol, rvol);
	}

	/// <summary>
	/// The int at offset 536 marks the sound system as running when it equals 1. Any other value
	/// returns 1 at once, so a second shutdown does nothing. The marker is cleared before
	/// dws_DClear and dws_Kill run, and the result is 1 when dws_Kill returns nonzero.
	/// </summary>
	internal unsafe static int CtrlShutdownSound(CABAXCtrl* c)
	{
		if (*(int*)((nint)c + 536) != 1)
		{
			return 1;
		}
		*(int*)((nint)c + 536) = 0;
		dws_DClear();
		return (dws_Kill() != 0) ? 1 : 0;
	}

	/// <summary>
	/// The thread parameter must be the control pointer. SoundThreadProc hands it to aqb and
	/// WorkerThreadProc hands it to aqa; both return exit code 0.
	/// </summary>
	internal unsafe static uint SoundThreadProc(void* lpParam)
	{
		aqb((CABAXCtrl*)lpParam);
		return 0u;
	}

	internal unsafe static uint WorkerThreadProc(void* lpParam)
	{
		aqa((CABAXCtrl*)lpParam);
		return 0u;
	}

	/// <summary>
	/// Can only lower the value at offset 700. The comparison is unsigned, so with a current value
	/// of 100 a grain of 20 is stored, while 200 or any negative grain (which becomes a huge
	/// unsigned number) is ignored.
	/// </summary>
	internal unsafe static void CtrlSetGrain(CABAXCtrl* c, int grain)
	{
		if ((uint)grain < (uint)(*(int*)((nint)c + 700)))
		{
			*(int*)((nint)c + 700) = grain;
		}
	}

	/// <summary>
	/// Maps a speed percentage to its reciprocal scale. Adding 65461 and masking to 16 bits equals
	/// SPEED minus 75 modulo 65536, so only 75 through 125 pass; anything else, negatives included,
	/// gives 100. For example, 80 gives 100/80*100 = 125, 125 gives 80, and 75 gives 133 after
	/// truncation.
	/// </summary>
	internal unsafe static short CtrlConvertSpeed(CABAXCtrl* c, short SPEED)
	{
		if ((int)((uint)(SPEED + 65461) & 0xFFFFu) > 50)
		{
			return 100;
		}
		if (SPEED == 100)
		{
			return 100;
		}
		// The result is truncated toward zero by the integer casts, so fractions are dropped
		// rather than rounded.
		return (short)(int)((float)(100.0 / (double)SPEED) * 100.0);
	}

	/// <summary>
	/// Maps a pitch value to a 4096-based factor. The masked addition of 65036 equals PITCH minus
	/// 500 modulo 65536, so only 500 through 1500 are used; anything else, and exactly 1000, yields
	/// 4096.
	/// </summary>
	internal unsafe static short CtrlConvertPitch(CABAXCtrl* c, short PITCH)
	{
		if ((int)((uint)(PITCH + 65036) & 0xFFFFu) > 1000)
		{
			return 4096;
		}
		if (PITCH == 1000)
		{
			return 4096;
		}
		// Above 1000, each step of 10 multiplies by 0.99. For 1200 that is 120 - 100 = 20 steps,
		// and 0.99^20 is about 0.818, giving about 3350. PITCH/10 is integer division, so 1205
		// behaves like 1200.
		if (PITCH > 1000)
		{
			PITCH = (short)(int)(Power(0.99, PITCH / 10 - 100) * 4096.0);
		}
		else
		{
			if (PITCH >= 1000)
			{
				return 4096;
			}
			// Below 1000, each step of 10 multiplies by 1.01. For 800 that is 20 steps, and
			// 1.01^20 is about 1.220, giving about 4997. The extreme of 500 gives about 6736,
			// which still fits in a short.
			PITCH = (short)(int)(Power(1.01, 100 - PITCH / 10) * 4096.0);
		}
		return PITCH;
	}

	/// <summary>
	/// Maps a 0–200 volume to a 4096-based level. Values below 1 give 0 and values above 200 give
	/// 4096. Inside the range, VOL*40.96 is truncated, so 100 gives 4096 and 50 gives 2048. Above
	/// 4096, VOL*3 - 8192 triples the excess, so 150 gives 6144 and then 10240, and 200 gives 8192
	/// and then 16384.
	/// </summary>
	internal unsafe static short CtrlConvertVolume(CABAXCtrl* c, short VOL)
	{
		if (VOL < 1)
		{
			return 0;
		}
		if (VOL > 200)
		{
			return 4096;
		}
		VOL = (short)(int)((double)(int)VOL * 40.96);
		if (VOL > 4096)
		{
			VOL = (short)(VOL * 3 - 8192);
		}
		return VOL;
	}

	/// <summary>
	/// IsPlaying, pause and resume pass the sound number unchanged to awt, axf and axe on the
	/// embedded play list.
	/// </summary>
	internal unsafe static int CtrlIsPlaying(CABAXCtrl* c, short soundNum)
	{
		return awt((CPlayList*)((nint)c + 544), soundNum);
	}

	internal unsafe static int CtrlPauseSound(CABAXCtrl* c, short soundnum)
	{
		return axf((CPlayList*)((nint)c + 544), soundnum);
	}

	internal unsafe static int CtrlResumeSound(CABAXCtrl* c, short soundnum)
	{
		return axe((CPlayList*)((nint)c + 544), soundnum);
	}

	/// <summary>
	/// Runs the base OnDestroy before killing the timer whose ID is held in the shared pl, reading
	/// the window handle from offset 32. pl is zeroed afterwards, so a later destroy skips
	/// KillTimer.
	/// </summary>
	internal unsafe static void CtrlOnDestroy(CABAXCtrl* c)
	{
		ControlOnDestroy((COleControl*)c);
		if (pl != 0)
		{
			KillTimer((HWND__*)(*(int*)((nint)c + 32)), pl);
		}
		pl = 0u;
	}

	/// <summary>
	/// Requires the running marker at offset 536. The unsigned comparison rejects negative values
	/// as well as values above 100. A level of 50 becomes 50*65535/100 = 32767 and is sent to both
	/// channels with selector 3. The result is 1 when dws_VSetVol returns nonzero.
	/// </summary>
	internal unsafe static int CtrlSetCdVolume(CABAXCtrl* c, short cdVol)
	{
		if (*(int*)((nint)c + 536) == 0)
		{
			return 0;
		}
		if ((uint)cdVol <= 100u)
		{
			ushort num = (ushort)(cdVol * 65535 / 100);
			return (dws_VSetVol((uint)(int)num, (uint)(int)num, 3u) != 0) ? 1 : 0;
		}
		return 0;
	}

	/// <summary>
	/// Uses the same scaling and checks as CtrlSetCdVolume, but with selector 1. On a nonzero
	/// dws_VSetVol result it calls dws_ErrNo, ignores its value, and returns 1.
	/// </summary>
	internal unsafe static int CtrlSetMasterVolume(CABAXCtrl* c, short level)
	{
		if (*(int*)((nint)c + 536) == 0)
		{
			return 0;
		}
		if ((uint)level <= 100u)
		{
			ushort num = (ushort)(level * 65535 / 100);
			if (dws_VSetVol((uint)(int)num, (uint)(int)num, 1u) != 0)
			{
				dws_ErrNo();
				return 1;
			}
			return 0;
		}
		return 0;
	}

	/// <summary>
	/// Empties a node list whose header holds the head at offset 4, the tail at 8, the count at 12,
	/// the free-node list at 16 and the block chain at 20. The walk only follows next links (the
	/// first word of each node) and does nothing per node. The header fields are then zeroed, and
	/// every block is released at once through PlexFreeDataChain.
	/// </summary>
	internal unsafe static void SoundListRemoveAll(y* c)
	{
		y.CNode* ptr = (y.CNode*)(*(int*)((nint)c + 4));
		while (ptr != null)
		{
			ptr = (y.CNode*)(*(int*)ptr);
		}
		*(int*)((nint)c + 12) = 0;
		*(int*)((nint)c + 16) = 0;
		*(int*)((nint)c + 8) = 0;
		*(int*)((nint)c + 4) = 0;
		PlexFreeDataChain((CPlex*)(*(int*)((nint)c + 20)));
		*(int*)((nint)c + 20) = 0;
	}

	/// <summary>
	/// Returns a node to the free list by linking it in front of the current free head, then
	/// decrements the count. When the count reaches 0 the whole list is reset, which also drops the
	/// free list and frees the blocks. For example, freeing the last node at count 1 leaves count 0
	/// and calls SoundListRemoveAll.
	/// </summary>
	internal unsafe static void SoundListFreeNode(y* c, y.CNode* A_0)
	{
		*(int*)A_0 = *(int*)((nint)c + 16);
		*(int*)((nint)c + 16) = (int)A_0;
		int num = *(int*)((nint)c + 12) - 1;
		*(int*)((nint)c + 12) = num;
		if (num == 0)
		{
			SoundListRemoveAll(c);
		}
	}

	/// <summary>
	/// Bit 0 of the int at offset 24 of the archive selects the direction: clear writes the
	/// elements, set reads them back into pElements. A null pElements with a nonzero count raises
	/// an invalid-argument exception. A zero count does nothing in either direction.
	/// </summary>
	internal unsafe static void SerializeInts(CArchive* ar, int* pElements, int nCount)
	{
		if (nCount != 0 && pElements == null)
		{
			AfxThrowInvalidArgException();
		}
		if ((*(int*)((nint)ar + 24) & 1) == 0)
		{
			uint num = (uint)nCount;
			if ((uint)nCount > 0u)
			{
				int* ptr = pElements;
				do
				{
					// Chunks are capped at 536870911 elements so that the byte count num2*4 stays
					// at or below 2147483644 and fits the uint length. A count of 10 goes out as a
					// single chunk of 40 bytes.
					uint num2 = (num < 536870911) ? num : 536870911;
					ArchiveWrite(ar, ptr, num2 * 4);
					num -= num2;
					ptr = (int*)((int)(num2 * 4) + (nint)ptr);
				}
				while (num > 0u);
			}
			return;
		}
		uint num3 = (uint)nCount;
		if ((uint)nCount <= 0u)
		{
			return;
		}
		int* ptr2 = pElements;
		while (true)
		{
			uint num4 = (num3 < 536870911) ? num3 : 536870911;
			uint num5 = num4 * 4;
			// A short read breaks out of the loop and raises an archive exception with code 3.
			// Elements filled before the short chunk keep their new values.
			if (ArchiveRead(ar, ptr2, num5) != num5)
			{
				break;
			}
			num3 -= num4;
			ptr2 = (int*)((int)(num4 * 4) + (nint)ptr2);
			if (num3 <= 0u)
			{
				return;
			}
		}
		AfxThrowArchiveException(3, null);
	}

	/// <summary>
	/// Treats a nonzero int at offset 36 of the factory as a valid license; nothing else is
	/// checked.
	/// </summary>
	internal unsafe static int FactoryIsLicenseValid(COleObjectFactory* c)
	{
		if (*(int*)((nint)c + 36) == 0)
		{
			return 0;
		}
		return 1;
	}

	/// <summary>
	/// Both helpers read the window handle from offset 32 of the CWnd and pass 1 or 0 to
	/// EnableWindow.
	/// </summary>
	internal unsafe static void WindowEnable(CWnd* c)
	{
		EnableWindow((HWND__*)(*(int*)((nint)c + 32)), 1);
	}

	internal unsafe static void WindowDisable(CWnd* c)
	{
		EnableWindow((HWND__*)(*(int*)((nint)c + 32)), 0);
	}

	internal unsafe static void WindowDoDataExchange(CWnd* c, CDataExchange* pDX)
	{
	}

	internal unsafe static void ObjectCheckValid(CObject* c)
	{
	}

	/// <summary>
	/// Computes an integer power by repeated squaring. The exponent's bits are taken from low to
	/// high, and the result is multiplied by the current square whenever a bit is set. For 2^5, bit
	/// 1 gives 2, the square becomes 4 and then 16, and bit 3 gives 32. A zero exponent returns
	/// 1.0, and a negative exponent returns the reciprocal, so Power(2, -2) is 0.25.
	/// </summary>
	internal static double Power(double _X, int _Y)
	{
		// The exponent's magnitude is taken as unsigned, so the number of loop passes depends only
		// on its bit length.
		uint num = ((_Y < 0) ? ((uint)(-_Y)) : ((uint)_Y));
		double num2 = 1.0;
		while (true)
		{
			if ((num & 1u) != 0)
			{
				num2 *= _X;
			}
			num >>= 1;
			if (num == 0)
			{
				break;
			}
			_X *= _X;
		}
		if (_Y < 0)
		{
			return 1.0 / num2;
		}
		return num2;
	}

	/// <summary>
	/// Signals the event handle stored at offset 4 of the CEvent and returns SetEvent's result
	/// directly.
	/// </summary>
	internal unsafe static int EventSet(CEvent* c)
	{
		return SetEvent((void*)(*(int*)((nint)c + 4)));
	}

	internal unsafe static void* OperatorNew(uint nSize)
	{
		return @new(nSize);
	}

	/// <summary>
	/// The native critical section sits at offset 8 of the wrapper. The timeout is ignored: the
	/// call blocks until the section is entered and always reports 1.
	/// </summary>
	internal unsafe static int CriticalSectionLock(CCriticalSection* c, uint dwTimeout)
	{
		EnterCriticalSection((_RTL_CRITICAL_SECTION*)((nint)c + 8));
		return 1;
	}

	/// <summary>
	/// Reports success without doing anything.
	/// </summary>
	internal unsafe static int SyncObjectUnlockCount(CSyncObject* c, int A_0, int* A_1)
	{
		return 1;
	}

	internal unsafe static int CriticalSectionUnlock(CCriticalSection* c)
	{
		LeaveCriticalSection((_RTL_CRITICAL_SECTION*)((nint)c + 8));
		return 1;
	}

	/// <summary>
	/// Creates the critical section with spin count 0 and returns 0 on success. On failure, a
	/// positive Win32 error is converted to an HRESULT by keeping its low 16 bits and setting
	/// 0x80070000, so error 5 becomes 0x80070005. Zero, or a value that is already negative as an
	/// int, is returned unchanged.
	/// </summary>
	internal unsafe static int CriticalSectionInit(CCriticalSection* c)
	{
		if (InitializeCriticalSectionAndSpinCount((_RTL_CRITICAL_SECTION*)((nint)c + 8), 0u) == 0)
		{
			uint num = GetLastError();
			uint num2 = num;
			if ((int)num > 0)
			{
				num2 = (num & 0xFFFFu) | 0x80070000u;
			}
			return (int)num2;
		}
		return 0;
	}

	/// <summary>
	/// One specific HRESULT is raised as a memory exception; every other value is raised as an OLE
	/// exception carrying hr.
	/// </summary>
	internal static void ThrowOleError(int hr)
	{
		if (hr == -2147024882)
		{
			AfxThrowMemoryException();
		}
		AfxThrowOleException(hr);
	}

	internal unsafe static void PropPageFactoryDestroy(CABAXPropPage.CABAXPropPageFactory* c)
	{
		ObjectFactoryDestroy((COleObjectFactory*)c);
	}

	/// <summary>
	/// Follows the same allocate-then-construct pattern as CtrlCreateObject, with 272 bytes and asg
	/// as the constructor. If asg throws, the block is freed through OperatorDelete.
	/// </summary>
	internal unsafe static CObject* PropPageCreateObject()
	{
		CABAXPropPage* ptr = (CABAXPropPage*)@new(272u);
		bool constructed = false;
		CABAXPropPage* result;
		try
		{
			if (ptr != null)
			{
				result = asg(ptr);
			}
			else
			{
				result = null;
			}
			constructed = true;
		}
		finally
		{
			if (!constructed)
			{
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), ptr);
			}
		}
		return (CObject*)result;
	}

	internal unsafe static CRuntimeClass* PropPageGetBaseClass()
	{
		return PropertyPageRuntimeClass();
	}

	internal unsafe static AFX_MSGMAP* PropPageGetMessageMap(CABAXPropPage* c)
	{
		return asb();
	}

	/// <summary>
	/// A nonzero A_0 registers the page class using the instance handle at offset 8 of the module
	/// state and the GUID at offset 40 of the factory. Zero unregisters the same GUID.
	/// </summary>
	internal unsafe static int PropPageFactoryUpdateRegistry(CABAXPropPage.CABAXPropPageFactory* c, int A_0)
	{
		if (A_0 != 0)
		{
			return AfxOleRegisterPropertyPageClass((HINSTANCE__*)(*(int*)((nint)AfxGetModuleState() + 8)), (_GUID*)((nint)c + 40), 2u);
		}
		return AfxOleUnregisterClass((_GUID*)((nint)c + 40), null);
	}

	internal unsafe static void PropPageDestroy(CABAXPropPage* c)
	{
		PropertyPageDestroy((COlePropertyPage*)c);
	}

	/// <summary>
	/// Data exchange only runs the post-processing step; no controls are bound here.
	/// </summary>
	internal unsafe static void PropPageDoDataExchange(CABAXPropPage* c, CDataExchange* pDX)
	{
		DDP_PostProcessing(pDX);
	}

	/// <summary>
	/// Passes the template ID as a pointer value keeping only its low 16 bits, following the Win32
	/// integer-resource convention, so 0x10065 is sent as 0x65. The sbyte* argument makes this call
	/// resolve to the native DialogCreate rather than calling itself.
	/// </summary>
	internal unsafe static int DialogCreate(CDialog* c, uint nIDTemplate, CWnd* pParentWnd)
	{
		return DialogCreate(c, (sbyte*)(ushort)nIDTemplate, pParentWnd);
	}

	/// <summary>
	/// Allocates 156 bytes and constructs them with asp. Cleanup after a throwing constructor
	/// follows CtrlCreateObject.
	/// </summary>
	internal unsafe static CObject* ConverterCreateObject()
	{
		CAcmConverter* ptr = (CAcmConverter*)@new(156u);
		bool constructed = false;
		CAcmConverter* result;
		try
		{
			if (ptr != null)
			{
				result = asp(ptr);
			}
			else
			{
				result = null;
			}
			constructed = true;
		}
		finally
		{
			if (!constructed)
			{
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), ptr);
			}
		}
		return (CObject*)result;
	}

	internal unsafe static CRuntimeClass* ConverterGetBaseClass()
	{
		return CmdTargetRuntimeClass();
	}

	internal unsafe static void ConverterDestroy(CAcmConverter* c)
	{
		CmdTargetDestroy((CCmdTarget*)c);
	}

	internal unsafe static AFX_MSGMAP* ConverterGetMessageMap(CAcmConverter* c)
	{
		return asu();
	}

	/// <summary>
	/// Sizes and allocates the two conversion buffers, then prepares the stream header.
	/// acmStreamSize turns the source size at offset 132 into a destination size written to offset
	/// 128, and any nonzero result returns 0 before any buffer is touched. The old buffers at 136
	/// and 140 are released and zeroed first, so calling this again replaces them.
	/// </summary>
	internal unsafe static int ConverterPrepareBuffers(CAcmConverter* c)
	{
		CAcmConverter* ptr = (CAcmConverter*)((nint)c + 128);
		if (acmStreamSize((HACMSTREAM__*)(*(int*)((nint)c + 32)), (uint)(*(int*)((nint)c + 132)), (uint*)ptr, 0u) != 0)
		{
			return 0;
		}
		uint num = (uint)(*(int*)((nint)c + 136));
		if (num != 0)
		{
			delete((void*)num);
			*(int*)((nint)c + 136) = 0;
		}
		uint num2 = (uint)(*(int*)((nint)c + 140));
		if (num2 != 0)
		{
			delete((void*)num2);
			*(int*)((nint)c + 140) = 0;
		}
		void* ptr2 = NewArray((uint)(*(int*)((nint)c + 132)));
		*(int*)((nint)c + 136) = (int)ptr2;
		if (ptr2 == null)
		{
			return 0;
		}
		// If this second allocation fails, the new source buffer stays recorded at 136 and 0 is
		// returned. The next call releases it.
		void* ptr3 = NewArray((uint)(*(int*)ptr));
		*(int*)((nint)c + 140) = (int)ptr3;
		if (ptr3 == null)
		{
			return 0;
		}
		// The header embedded at offset 36 follows the ACMSTREAMHEADER field order. 84 goes into
		// its size field, the status is cleared, and the source and destination buffers with their
		// lengths land at header offsets 12, 16, 28 and 32.
		CAcmConverter* ptr4 = (CAcmConverter*)((nint)c + 36);
		*(int*)ptr4 = 84;
		*(int*)((nint)c + 40) = 0;
		*(int*)((nint)c + 48) = *(int*)((nint)c + 136);
		*(int*)((nint)c + 52) = *(int*)((nint)c + 132);
		*(int*)((nint)c + 64) = (int)ptr3;
		*(int*)((nint)c + 68) = *(int*)ptr;
		// Returns 1 only when acmStreamPrepareHeader reports 0.
		return (acmStreamPrepareHeader((HACMSTREAM__*)(*(int*)((nint)c + 32)), (tACMSTREAMHEADER*)ptr4, 0u) == 0) ? 1 : 0;
	}

	/// <summary>
	/// Follows the next pointer at offset 144 from converter to converter until it is 0, then
	/// returns the int at offset 152 of the last one. A converter with no successor returns its own
	/// value.
	/// </summary>
	internal unsafe static int ConverterGetChainEnd(CAcmConverter* c)
	{
		uint num = (uint)(*(int*)((nint)c + 144));
		if (num != 0)
		{
			do
			{
				c = (CAcmConverter*)(nint)num;
				num = (uint)(*(int*)((nint)c + 144));
			}
			while (num != 0);
		}
		return *(int*)((nint)c + 152);
	}

	/// <summary>
	/// Buffer layout helpers: each block has a header starting 4 bytes in and data starting 60
	/// bytes in, and an allocation is the requested size plus 1084 bytes. For a 4096-byte buffer,
	/// the allocation size is 5180.
	/// </summary>
	internal unsafe static dws_FILEHEADER* BufferPoolGetHeader(CBufferPool* c, sbyte* cp)
	{
		return (dws_FILEHEADER*)((nint)cp + 4);
	}

	internal unsafe static sbyte* BufferPoolGetData(CBufferPool* c, sbyte* cp)
	{
		return cp + 60;
	}

	internal unsafe static int BufferPoolGetAllocSize(CBufferPool* c, int iBufferSize)
	{
		return iBufferSize + 1084;
	}

	/// <summary>
	/// Allocates exactly iBufferSize bytes of fixed global memory (flag 0). Unlike
	/// BufferPoolGetAllocSize, it adds no extra room. BufferPoolFree releases the same block with
	/// GlobalFree.
	/// </summary>
	internal unsafe static sbyte* BufferPoolAlloc(CBufferPool* c, int iBufferSize)
	{
		return (sbyte*)GlobalAlloc(0u, (uint)iBufferSize);
	}

	internal unsafe static void BufferPoolFree(CBufferPool* c, sbyte* cp)
	{
		GlobalFree(cp);
	}

	/// <summary>
	/// Constructs 592 bytes with atv, passing a second argument of 0; otherwise it follows the same
	/// pattern as CtrlCreateObject.
	/// </summary>
	internal unsafe static CObject* DataSourceCreateObject()
	{
		CDataSource* ptr = (CDataSource*)@new(592u);
		bool constructed = false;
		CDataSource* result;
		try
		{
			if (ptr != null)
			{
				result = atv(ptr, 0u);
			}
			else
			{
				result = null;
			}
			constructed = true;
		}
		finally
		{
			if (!constructed)
			{
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), ptr);
			}
		}
		return (CObject*)result;
	}

	internal unsafe static CRuntimeClass* DataSourceGetBaseClass()
	{
		return CmdTargetRuntimeClass();
	}

	internal unsafe static AFX_MSGMAP* DataSourceGetMessageMap(CDataSource* c)
	{
		return atz();
	}

	/// <summary>
	/// Converts samples in place only when the int at offset 552 is nonzero; otherwise it returns 0
	/// and leaves the data alone. Channel counts other than 1 or 2 and bit depths other than 8 or
	/// 16 fall through and still return 1. A sample count that is not positive as an int does
	/// nothing.
	/// </summary>
	internal unsafe static int DataSourceConvertSamples(CDataSource* c, byte chans, byte bits, uint samples, byte* snd)
	{
		if (*(int*)((nint)c + 552) == 0)
		{
			return 0;
		}
		byte* src = snd;
		if (chans == 1)
		{
			if (bits == 8)
			{
				if (0 < (int)samples)
				{
					uint num = samples;
					do
					{
						// 8-bit samples are moved from unsigned to signed by subtracting 128: 0x80
						// becomes 0, 0xFF becomes 127 and 0x00 becomes -128.
						byte b = *snd;
						*(sbyte*)snd = (sbyte)(b - 128);
						snd = (byte*)((nint)snd + 1);
						num--;
					}
					while (num > 0);
				}
			}
			else if (bits == 16 && 0 < (int)samples)
			{
				// The 16-bit path reads each short and writes the same bits back as a ushort at
				// the same address, so the stored bytes do not change.
				short* ptr = (short*)snd;
				ushort* ptr2 = (ushort*)snd;
				uint num2 = samples;
				do
				{
					short num3 = *ptr;
					ptr++;
					*ptr2 = (ushort)num3;
					ptr2++;
					num2--;
				}
				while (num2 > 0);
			}
		}
		else if (chans == 2)
		{
			if (bits == 8)
			{
				if (0 < (int)samples)
				{
					// Stereo 8-bit data is handled two bytes per sample count, read through src
					// and written through snd, which start together and stay in step. 100 samples
					// touch 200 bytes.
					uint num4 = samples;
					do
					{
						byte b2 = *src;
						src = (byte*)((nint)src + 1);
						*(sbyte*)snd = (sbyte)(b2 - 128);
						snd = (byte*)((nint)snd + 1);
						byte b3 = *src;
						src = (byte*)((nint)src + 1);
						*(sbyte*)snd = (sbyte)(b3 - 128);
						snd = (byte*)((nint)snd + 1);
						num4--;
					}
					while (num4 > 0);
				}
			}
			else if (bits == 16 && 0 < (int)samples)
			{
				// Stereo 16-bit data is copied onto itself two shorts per count, as in the mono
				// path.
				short* ptr3 = (short*)snd;
				ushort* ptr4 = (ushort*)snd;
				uint num5 = samples;
				do
				{
					short num6 = *ptr3;
					ptr3++;
					*ptr4 = (ushort)num6;
					ptr4++;
					short num7 = *ptr3;
					ptr3++;
					*ptr4 = (ushort)num7;
					ptr4++;
					num5--;
				}
				while (num5 > 0);
			}
		}
		return 1;
	}

	/// <summary>
	/// Grows the buffer size at offset 556 when the new speed makes it larger, stores the speed,
	/// and reallocates the buffer at 564 to that size. With 4096 at 556, speed 150 gives 6144,
	/// which is kept, while speed 50 gives 2048 and the size stays 4096. A size of 0 stays 0.
	/// </summary>
	internal unsafe static void DataSourceSetSpeed(CDataSource* c, short speed)
	{
		int num = *(int*)((nint)c + 556);
		if (num != 0)
		{
			int num2 = speed * num / 100;
			if (num2 > num)
			{
				*(int*)((nint)c + 556) = num2;
			}
		}
		*(short*)((nint)c + 560) = speed;
		// The old buffer is freed and a new one allocated on every call, even when the size has
		// not changed, so earlier contents are not kept. A failed malloc leaves 0 at 564.
		uint num3 = (uint)(*(int*)((nint)c + 564));
		if (num3 != 0)
		{
			free((void*)num3);
		}
		*(int*)((nint)c + 564) = (int)malloc((uint)(*(int*)((nint)c + 556)));
	}

	/// <summary>
	/// When the type at offset 56 is 2, the count at 64 is divided by the rate at 588 before
	/// multiplying by 1000, so only whole seconds count: 441000 over 44100 gives 10000, and 66150
	/// over 44100 gives 1000. The value at 588 must be nonzero here, because integer division by
	/// zero throws. Other types return the value at 64 as stored.
	/// </summary>
	internal unsafe static int DataSourceGetLength(CDataSource* c)
	{
		if (*(int*)((nint)c + 56) == 2)
		{
			return *(int*)((nint)c + 64) / *(int*)((nint)c + 588) * 1000;
		}
		return *(int*)((nint)c + 64);
	}

	/// <summary>
	/// Returns lTemp unchanged; no mixing happens.
	/// </summary>
	internal unsafe static int DataSourceMixChannels(CDataSource* c, sbyte* pBuffer, int lTemp, int NumInChannels)
	{
		return lTemp;
	}

	/// <summary>
	/// Only type 3 reports a position, taken from bal applied to the int at offset 36. Type 2 and
	/// every other type report 0.
	/// </summary>
	internal unsafe static float DataSourceGetPosition(CDataSource* c)
	{
		switch (*(int*)((nint)c + 56))
		{
		case 2:
			return 0f;
		default:
			return 0f;
		case 3:
			return bal(*(int*)((nint)c + 36));
		}
	}

	/// <summary>
	/// Performs the same reset as SoundListRemoveAll on an x list with the identical header layout.
	/// </summary>
	internal unsafe static void StringListRemoveAll(x* c)
	{
		x.CNode* ptr = (x.CNode*)(*(int*)((nint)c + 4));
		while (ptr != null)
		{
			ptr = (x.CNode*)(*(int*)ptr);
		}
		*(int*)((nint)c + 12) = 0;
		*(int*)((nint)c + 16) = 0;
		*(int*)((nint)c + 8) = 0;
		*(int*)((nint)c + 4) = 0;
		PlexFreeDataChain((CPlex*)(*(int*)((nint)c + 20)));
		*(int*)((nint)c + 20) = 0;
	}

	/// <summary>
	/// Performs the same free-list push and count decrement as SoundListFreeNode. Releasing the
	/// last node resets the list.
	/// </summary>
	internal unsafe static void StringListFreeNode(x* c, x.CNode* A_0)
	{
		*(int*)A_0 = *(int*)((nint)c + 16);
		*(int*)((nint)c + 16) = (int)A_0;
		int num = *(int*)((nint)c + 12) - 1;
		*(int*)((nint)c + 12) = num;
		if (num == 0)
		{
			StringListRemoveAll(c);
		}
	}

	/// <summary>
	/// Uses the same chunked read/write scheme as SerializeInts, but the elements are 4-byte
	/// pointer values. The pointer array itself goes to or comes from the archive, not the
	/// characters it points to.
	/// </summary>
	internal unsafe static void SerializeStrings(CArchive* ar, sbyte** pElements, int nCount)
	{
		if (nCount != 0 && pElements == null)
		{
			AfxThrowInvalidArgException();
		}
		if ((*(int*)((nint)ar + 24) & 1) == 0)
		{
			uint num = (uint)nCount;
			if ((uint)nCount > 0u)
			{
				sbyte** ptr = pElements;
				do
				{
					uint num2 = (num < 536870911) ? num : 536870911;
					ArchiveWrite(ar, ptr, num2 * 4);
					num -= num2;
					ptr = (sbyte**)((int)(num2 * 4) + (nint)ptr);
				}
				while (num > 0u);
			}
			return;
		}
		uint num3 = (uint)nCount;
		if ((uint)nCount <= 0u)
		{
			return;
		}
		sbyte** ptr2 = pElements;
		while (true)
		{
			uint num4 = (num3 < 536870911) ? num3 : 536870911;
			uint num5 = num4 * 4;
			if (ArchiveRead(ar, ptr2, num5) != num5)
			{
				break;
			}
			num3 -= num4;
			ptr2 = (sbyte**)((int)(num4 * 4) + (nint)ptr2);
			if (num3 <= 0u)
			{
				return;
			}
		}
		AfxThrowArchiveException(3, null);
	}

	/// <summary>
	/// Constructs 788 bytes with avd, with the same cleanup pattern as CtrlCreateObject.
	/// </summary>
	internal unsafe static CObject* PlayInfoCreateObject()
	{
		DWPlayInfo* ptr = (DWPlayInfo*)@new(788u);
		bool constructed = false;
		DWPlayInfo* result;
		try
		{
			if (ptr != null)
			{
				result = avd(ptr);
			}
			else
			{
				result = null;
			}
			constructed = true;
		}
		finally
		{
			if (!constructed)
			{
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), ptr);
			}
		}
		return (CObject*)result;
	}

	internal unsafe static CRuntimeClass* PlayInfoGetBaseClass()
	{
		return CmdTargetRuntimeClass();
	}

	/// <summary>
	/// Passes the list, reinterpreted as y*, to aqv.
	/// </summary>
	internal unsafe static void SoundListDestroy(CSoundList* c)
	{
		aqv((y*)c);
	}

	internal unsafe static AFX_MSGMAP* PlayInfoGetMessageMap(DWPlayInfo* c)
	{
		return avk();
	}

	/// <summary>
	/// Maps a percentage to a 4096-based scale where 100 equals 4096. For example, 50 gives 4096 -
	/// 50*4096/100 = 2048, 0 gives 0, and 150 gives 50*4096/100 + 4096 = 6144. Division comes after
	/// multiplication, so 1 percent gives 4096 - 4055 = 41.
	/// </summary>
	internal static uint PercentToScale(uint percent)
	{
		if (percent < 100)
		{
			return 4096u - (100u - percent) * 4096 / 100u;
		}
		if (percent > 100)
		{
			return (percent - 100) * 4096 / 100u + 4096u;
		}
		return 4096u;
	}

	/// <summary>
	/// Counts as finished when either the int at offset 48 or the one at offset 628 is 0. Both must
	/// be nonzero for the entry to be still running.
	/// </summary>
	internal unsafe static int PlayInfoIsFinished(DWPlayInfo* c)
	{
		if (*(int*)((nint)c + 48) == 0)
		{
			return 1;
		}
		return (*(int*)((nint)c + 628) == 0) ? 1 : 0;
	}

	/// <summary>
	/// Stores the owning control at offset 32 as a raw pointer.
	/// </summary>
	internal unsafe static void PlayInfoSetOwner(DWPlayInfo* c, CABAXCtrl* p)
	{
		*(int*)((nint)c + 32) = (int)p;
	}

	/// <summary>
	/// Owner, channel volumes and pitch go straight into the object, while speed goes through awk.
	/// lFadeVol is stored at 748 and rFadeVol at 744, the reverse of the argument order.
	/// </summary>
	internal unsafe static void PlayInfoSetParams(DWPlayInfo* c, CABAXCtrl* p, short lvol, short rvol, short lFadeVol, short rFadeVol, short speed, short pitch)
	{
		PlayInfoSetOwner(c, p);
		*(short*)((nint)c + 736) = lvol;
		*(short*)((nint)c + 738) = rvol;
		*(int*)((nint)c + 748) = lFadeVol;
		*(int*)((nint)c + 744) = rFadeVol;
		awk(c, speed);
		*(short*)((nint)c + 740) = pitch;
	}

	/// <summary>
	/// Stores the eight fade settings as consecutive ints from offset 704 to 732 in argument order.
	/// Nothing is validated or sent to the sound system.
	/// </summary>
	internal unsafe static void PlayInfoSetFades(DWPlayInfo* c, int startLVolFrac, int startRVolFrac, int delayInLeft, int delayInRight, int delayOutLeft, int delayOutRight, int endLVolFrac, int endRVolFrac)
	{
		*(int*)((nint)c + 704) = startLVolFrac;
		*(int*)((nint)c + 708) = startRVolFrac;
		*(int*)((nint)c + 712) = delayInLeft;
		*(int*)((nint)c + 716) = delayInRight;
		*(int*)((nint)c + 720) = delayOutLeft;
		*(int*)((nint)c + 724) = delayOutRight;
		*(int*)((nint)c + 728) = endLVolFrac;
		*(int*)((nint)c + 732) = endRVolFrac;
	}

	/// <summary>
	/// Narrows both volumes to short. The (short) casts pick the short overload below, so this
	/// method does not call itself. Values outside the short range wrap, so 70000 becomes 4464.
	/// </summary>
	internal unsafe static int PlayInfoSetVolume(DWPlayInfo* c, int lvol, int rvol)
	{
		return PlayInfoSetVolume(c, (short)lvol, (short)rvol);
	}

	/// <summary>
	/// A dws_DPLAY_T block is embedded at offset 82. This sets the block's first word to the flag
	/// value 150994944 and the pitch at offset 114, then hands the block to dws_DSetInfo. The
	/// result is 1 when that call returns nonzero.
	/// </summary>
	internal unsafe static int PlayInfoSetPitch(DWPlayInfo* c, short pitch)
	{
		DWPlayInfo* ptr = (DWPlayInfo*)((nint)c + 82);
		*(int*)ptr = 150994944;
		*(int*)((nint)c + 114) = pitch;
		return (dws_DSetInfo((dws_DPLAY_T*)ptr) != 0) ? 1 : 0;
	}

	/// <summary>
	/// Fills the embedded block at offset 82 with a flag word and with settings at offsets 226,
	/// 294, 298, 302 and 306, including dspmodule. It also stores at 310 a pointer to a second area
	/// at offset 544 inside this same object.
	/// </summary>
	internal unsafe static int PlayInfoSetVolume(DWPlayInfo* c, short lvol, short rvol)
	{
		DWPlayInfo* ptr = (DWPlayInfo*)((nint)c + 82);
		*(int*)ptr = 134225920;
		*(int*)((nint)c + 226) = 4;
		*(int*)((nint)c + 294) = 7;
		*(int*)((nint)c + 298) = (int)dspmodule;
		*(int*)((nint)c + 302) = 2;
		DWPlayInfo* ptr2 = (DWPlayInfo*)((nint)c + 544);
		*(int*)((nint)c + 310) = (int)ptr2;
		*(int*)((nint)c + 306) = 20;
		short num;
		// A volume of -1 on either channel is sent as 0, and all other values pass through, so
		// (-1, 80) becomes (0, 80). The result is written both into the block at offsets 106 and
		// 110 and into the area at 544 and 548, with 50 at 560, before dws_DSetInfo runs.
		if (lvol != -1)
		{
			num = lvol;
		}
		else
		{
			num = 0;
		}
		lvol = num;
		short num3;
		if (rvol != -1)
		{
			num3 = rvol;
		}
		else
		{
			num3 = 0;
		}
		rvol = num3;
		*(int*)((nint)c + 106) = lvol;
		*(int*)((nint)c + 110) = rvol;
		*(int*)ptr2 = (int)lvol;
		*(int*)((nint)c + 548) = rvol;
		*(int*)((nint)c + 560) = 50;
		return (dws_DSetInfo((dws_DPLAY_T*)ptr) != 0) ? 1 : 0;
	}

	/// <summary>
	/// Only records the fade-out. Delays are multiplied by 1000, so 3 becomes 3000, and end
	/// fractions are stored as given. It always returns 1 and does not call the sound system;
	/// PlayInfoSetFades writes the same four fields.
	/// </summary>
	internal unsafe static int PlayInfoSetFadeOut(DWPlayInfo* c, short delayOutLeft, short delayOutRight, short endLVolFrac, short endRVolFrac)
	{
		*(int*)((nint)c + 720) = delayOutLeft * 1000;
		*(int*)((nint)c + 724) = delayOutRight * 1000;
		*(int*)((nint)c + 728) = endLVolFrac;
		*(int*)((nint)c + 732) = endRVolFrac;
		return 1;
	}

	/// <summary>
	/// Flag on and flag off share one flag word and differ only in writing 1 or 0 at offset 150
	/// before calling dws_DSetInfo.
	/// </summary>
	internal unsafe static int PlayInfoSetFlagOn(DWPlayInfo* c)
	{
		DWPlayInfo* ptr = (DWPlayInfo*)((nint)c + 82);
		*(int*)ptr = 134348800;
		*(int*)((nint)c + 150) = 1;
		return (dws_DSetInfo((dws_DPLAY_T*)ptr) != 0) ? 1 : 0;
	}

	internal unsafe static int PlayInfoSetFlagOff(DWPlayInfo* c)
	{
		DWPlayInfo* ptr = (DWPlayInfo*)((nint)c + 82);
		*(int*)ptr = 134348800;
		*(int*)((nint)c + 150) = 0;
		return (dws_DSetInfo((dws_DPLAY_T*)ptr) != 0) ? 1 : 0;
	}

	/// <summary>
	/// Walks the play list from its head at offset 4. Each node's first word is the next node, and
	/// its entry pointer is at node offset 8; the next pointer is read before the entry is
	/// examined. An entry matches when axl finds soundNum in the entry's own list at offset 36, or
	/// when its short at offset 64 equals soundNum. The first match wins, and null means no match.
	/// </summary>
	internal unsafe static DWPlayInfo* PlayListFindSound(CPlayList* c, short soundNum)
	{
		__POSITION* ptr = (__POSITION*)(*(int*)((nint)c + 4));
		while (ptr != null)
		{
			__POSITION* ptr2 = ptr;
			ptr = (__POSITION*)(*(int*)ptr2);
			DWPlayInfo* ptr3 = (DWPlayInfo*)(*(int*)((nint)ptr2 + 8));
			if (ptr3 != null)
			{
				if (axl((y*)((nint)ptr3 + 36), soundNum, 0) != null)
				{
					return ptr3;
				}
				if (*(short*)((nint)ptr3 + 64) == soundNum)
				{
					return ptr3;
				}
			}
		}
		return null;
	}

	/// <summary>
	/// Uses the same walk, but matches only the short at offset 80 of each entry against soundNum.
	/// </summary>
	internal unsafe static DWPlayInfo* PlayListFindById(CPlayList* c, short soundNum)
	{
		__POSITION* ptr = (__POSITION*)(*(int*)((nint)c + 4));
		while (ptr != null)
		{
			__POSITION* ptr2 = ptr;
			ptr = (__POSITION*)(*(int*)ptr2);
			DWPlayInfo* ptr3 = (DWPlayInfo*)(*(int*)((nint)ptr2 + 8));
			if (ptr3 != null && soundNum == *(short*)((nint)ptr3 + 80))
			{
				return ptr3;
			}
		}
		return null;
	}

	/// <summary>
	/// Stores the owning control at offset 60 of the list.
	/// </summary>
	internal unsafe static void PlayListSetOwner(CPlayList* c, CABAXCtrl* p)
	{
		*(int*)((nint)c + 60) = (int)p;
	}

	/// <summary>
	/// An equality test, not an ordering: returns 1 when the two ints are equal and 0 otherwise. If
	/// either pointer is null, an invalid-argument exception is raised first.
	/// </summary>
	internal unsafe static int CompareInts(int* pElement1, int* pElement2)
	{
		if (pElement1 == null || pElement2 == null)
		{
			AfxThrowInvalidArgException();
		}
		return (*pElement1 == *pElement2) ? 1 : 0;
	}

	/// <summary>
	/// Performs the same reset as SoundListRemoveAll on a z list.
	/// </summary>
	internal unsafe static void PlayInfoListRemoveAll(z* c)
	{
		z.CNode* ptr = (z.CNode*)(*(int*)((nint)c + 4));
		while (ptr != null)
		{
			ptr = (z.CNode*)(*(int*)ptr);
		}
		*(int*)((nint)c + 12) = 0;
		*(int*)((nint)c + 16) = 0;
		*(int*)((nint)c + 8) = 0;
		*(int*)((nint)c + 4) = 0;
		PlexFreeDataChain((CPlex*)(*(int*)((nint)c + 20)));
		*(int*)((nint)c + 20) = 0;
	}

	internal unsafe static void PlayInfoListFreeNode(z* c, z.CNode* A_0)
	{
		*(int*)A_0 = *(int*)((nint)c + 16);
		*(int*)((nint)c + 16) = (int)A_0;
		int num = *(int*)((nint)c + 12) - 1;
		*(int*)((nint)c + 12) = num;
		if (num == 0)
		{
			PlayInfoListRemoveAll(c);
		}
	}

	/// <summary>
	/// Uses the same chunked scheme as SerializeInts, writing or reading the 4-byte DWPlayInfo
	/// pointer values themselves.
	/// </summary>
	internal unsafe static void SerializePlayInfos(CArchive* ar, DWPlayInfo** pElements, int nCount)
	{
		if (nCount != 0 && pElements == null)
		{
			AfxThrowInvalidArgException();
		}
		if ((*(int*)((nint)ar + 24) & 1) == 0)
		{
			uint num = (uint)nCount;
			if ((uint)nCount > 0u)
			{
				DWPlayInfo** ptr = pElements;
				do
				{
					uint num2 = (num < 536870911) ? num : 536870911;
					ArchiveWrite(ar, ptr, num2 * 4);
					num -= num2;
					ptr = (DWPlayInfo**)((int)(num2 * 4) + (nint)ptr);
				}
				while (num > 0u);
			}
			return;
		}
		uint num3 = (uint)nCount;
		if ((uint)nCount <= 0u)
		{
			return;
		}
		DWPlayInfo** ptr2 = pElements;
		while (true)
		{
			uint num4 = (num3 < 536870911) ? num3 : 536870911;
			uint num5 = num4 * 4;
			if (ArchiveRead(ar, ptr2, num5) != num5)
			{
				break;
			}
			num3 -= num4;
			ptr2 = (DWPlayInfo**)((int)(num4 * 4) + (nint)ptr2);
			if (num3 <= 0u)
			{
				return;
			}
		}
		AfxThrowArchiveException(3, null);
	}

	/// <summary>
	/// Stores log in the shared afp without checking it.
	/// </summary>
	internal static void SetLogging(int log)
	{
		afp = log;
	}

	/// <summary>
	/// Returns 0 when a key is already open at offset 4. Otherwise the address of that field is
	/// passed as the result slot, so a successful RegCreateKeyExA leaves the new handle stored
	/// there; 1 means success.
	/// </summary>
	internal unsafe static int RegistryKeyCreate(CRegistryKey* c, HKEY__* hKey, sbyte* lpSubKey, sbyte* lpClass, uint dwOptions, uint samDesired, _SECURITY_ATTRIBUTES* lpSA, uint* lpdwDisposition)
	{
		if (0 != *(int*)((nint)c + 4))
		{
			return 0;
		}
		return (RegCreateKeyExA(hKey, lpSubKey, 0u, lpClass, dwOptions, samDesired, lpSA, (HKEY__**)((nint)c + 4), lpdwDisposition) == 0) ? 1 : 0;
	}

	/// <summary>
	/// With no open key it returns 1 at once. Otherwise it closes the key, ignores RegCloseKey's
	/// result, and zeroes the field, so repeated calls are harmless.
	/// </summary>
	internal unsafe static int RegistryKeyClose(CRegistryKey* c)
	{
		uint num = (uint)(*(int*)((nint)c + 4));
		if (0 == num)
		{
			return 1;
		}
		RegCloseKey((HKEY__*)num);
		*(int*)((nint)c + 4) = 0;
		return 1;
	}

	/// <summary>
	/// Checks everything before querying. The key must be open, the name must be a valid string,
	/// and lpType and lpcbData, when given, must be writable 4-byte locations. A non-null lpData
	/// needs lpcbData: with lpcbData it must be writable for *lpcbData bytes, and without lpcbData
	/// it returns 0. The reserved argument is passed as null, and 1 means RegQueryValueExA returned
	/// 0.
	/// </summary>
	internal unsafe static int RegistryKeyQueryValue(CRegistryKey* c, sbyte* lpValueName, uint* lpType, byte* lpData, uint* lpcbData)
	{
		if (0 == *(int*)((nint)c + 4))
		{
			return 0;
		}
		if (0 == AfxIsValidString(lpValueName, -1))
		{
			return 0;
		}
		if ((0 != (nint)lpType) && 0 == AfxIsValidAddress((void*)(nint)lpType, 4u, 1))
		{
			return 0;
		}
		if (0 != (nint)lpcbData)
		{
			if (0 == AfxIsValidAddress((void*)(nint)lpcbData, 4u, 1))
			{
				return 0;
			}
			if ((0 != (nint)lpData) && 0 == AfxIsValidAddress((void*)(nint)lpData, (uint)(*(int*)lpcbData), 1))
			{
				return 0;
			}
		}
		else if (0 != (nint)lpData)
		{
			return 0;
		}
		return (RegQueryValueExA((HKEY__*)(*(int*)((nint)c + 4)), lpValueName, null, lpType, lpData, lpcbData) == 0) ? 1 : 0;
	}

	/// <summary>
	/// Needs an open key, a valid name, and cbData readable bytes at lpData (the final argument 0
	/// asks for read access only). 1 means RegSetValueExA returned 0.
	/// </summary>
	internal unsafe static int RegistryKeySetValue(CRegistryKey* c, sbyte* lpValueName, uint dwType, byte* lpData, uint cbData)
	{
		if (0 == *(int*)((nint)c + 4))
		{
			return 0;
		}
		if (0 == AfxIsValidString(lpValueName, -1))
		{
			return 0;
		}
		if (0 == AfxIsValidAddress((void*)(nint)lpData, cbData, 0))
		{
			return 0;
		}
		return (RegSetValueExA((HKEY__*)(*(int*)((nint)c + 4)), lpValueName, 0u, dwType, lpData, cbData) == 0) ? 1 : 0;
	}

	/// <summary>
	/// Adds azn to the module exit list through _atexit_m.
	/// </summary>
	internal unsafe static void RegisterModuleCleanup()
	{
		_atexit_m((delegate*<void>)(&azn));
	}

	/// <summary>
	/// The probe answers 0 and the caps query answers 1 for any input.
	/// </summary>
	internal unsafe static int sample_input_module_probe(sbyte* A_0)
	{
		return 0;
	}

	/// <summary>
	/// Frees the buffer at offset 32, destroys the CFile embedded at offset 40, then deletes the
	/// input object itself. A null argument is accepted and still returns 0.
	/// </summary>
	internal unsafe static int InputDelete(void* void_input)
	{
		if (void_input != null)
		{
			free((void*)(*(int*)((nint)void_input + 32)));
			*(int*)((nint)void_input + 32) = 0;
			FileDestroy((CFile*)((nint)void_input + 40));
			delete(void_input);
		}
		return 0;
	}

	internal unsafe static int sample_input_get_caps(void* A_0)
	{
		return 1;
	}

	/// <summary>
	/// Reports the size stored at offset 36; no file access happens here.
	/// </summary>
	internal unsafe static int sample_input_get_size(void* void_input)
	{
		return *(int*)((nint)void_input + 36);
	}

	/// <summary>
	/// Fills ten consecutive function slots from offset 0 to 36 with the shared values aju through
	/// aka, in the order written, and always returns 0.
	/// </summary>
	internal unsafe static int input_module_register(XA_InputModule* module)
	{
		*(int*)module = aju;
		*(int*)((nint)module + 4) = ajv;
		*(int*)((nint)module + 8) = ajw;
		*(int*)((nint)module + 12) = akn;
		*(int*)((nint)module + 16) = ako;
		*(int*)((nint)module + 20) = ajx;
		*(int*)((nint)module + 24) = ajy;
		*(int*)((nint)module + 28) = akp;
		*(int*)((nint)module + 32) = ajz;
		*(int*)((nint)module + 36) = aka;
		return 0;
	}

	/// <summary>
	/// The output probe and OutputStub both answer 0 and change nothing.
	/// </summary>
	internal unsafe static int OutputModuleProbe(sbyte* A_0)
	{
		return 0;
	}

	/// <summary>
	/// Frees the buffer at offset 72 if present, then frees the output object itself with free. A
	/// null argument is accepted.
	/// </summary>
	internal unsafe static int OutputDelete(void* void_output)
	{
		if (void_output != null)
		{
			uint num = (uint)(*(int*)((nint)void_output + 72));
			if (num != 0)
			{
				free((void*)num);
				*(int*)((nint)void_output + 72) = 0;
			}
			free(void_output);
		}
		return 0;
	}

	internal unsafe static int OutputStub(void* void_output)
	{
		return 0;
	}

	/// <summary>
	/// Releases only the buffer at offset 72 and zeroes the field, so a later close or delete skips
	/// it. The object itself stays allocated.
	/// </summary>
	internal unsafe static int OutputClose(void* void_output)
	{
		uint num = (uint)(*(int*)((nint)void_output + 72));
		if (num != 0)
		{
			free((void*)num);
			*(int*)((nint)void_output + 72) = 0;
		}
		return 0;
	}

	/// <summary>
	/// Copies each field selected by a flag bit from the output object into control. Bit 1 copies
	/// offset 40 to control offset 0, bit 2 copies 48 to 8, and bit 4 copies 44 to 4, so the middle
	/// two cross over. Bits 8 through 0x40 copy offsets 52–64 to 12–24 in order. With flags 3, only
	/// control offsets 0 and 8 change.
	/// </summary>
	internal unsafe static int OutputGetControl(void* void_output, XA_OutputControl* control, uint flags)
	{
		if ((flags & 1) != 0)
		{
			*(int*)control = *(int*)((nint)void_output + 40);
		}
		if ((flags & 2) != 0)
		{
			*(int*)((nint)control + 8) = *(int*)((nint)void_output + 48);
		}
		if ((flags & 4) != 0)
		{
			*(int*)((nint)control + 4) = *(int*)((nint)void_output + 44);
		}
		if ((flags & 8) != 0)
		{
			*(int*)((nint)control + 12) = *(int*)((nint)void_output + 52);
		}
		if ((flags & 0x10) != 0)
		{
			*(int*)((nint)control + 16) = *(int*)((nint)void_output + 56);
		}
		if ((flags & 0x20) != 0)
		{
			*(int*)((nint)control + 20) = *(int*)((nint)void_output + 60);
		}
		if ((flags & 0x40) != 0)
		{
			*(int*)((nint)control + 24) = *(int*)((nint)void_output + 64);
		}
		return 0;
	}

	/// <summary>
	/// Fills twelve slots from offset 0 to 44. The slots at 28, 40 and 44 are set to 0, and the
	/// rest come from akb through akj.
	/// </summary>
	internal unsafe static int output_module_register(XA_OutputModule* module)
	{
		*(int*)module = akb;
		*(int*)((nint)module + 4) = akc;
		*(int*)((nint)module + 8) = akd;
		*(int*)((nint)module + 12) = ake;
		*(int*)((nint)module + 16) = akf;
		*(int*)((nint)module + 20) = akg;
		*(int*)((nint)module + 24) = akh;
		*(int*)((nint)module + 28) = 0;
		*(int*)((nint)module + 32) = aki;
		*(int*)((nint)module + 36) = akj;
		*(int*)((nint)module + 40) = 0;
		*(int*)((nint)module + 44) = 0;
		return 0;
	}

	/// <summary>
	/// Ignores the source sample size and returns the value stored at offset 32.
	/// </summary>
	internal unsafe static uint XAudioGetDestSize(CXAudioConverter* c, uint dwSrcSampleSize)
	{
		return (uint)(*(int*)((nint)c + 32));
	}

	internal unsafe static void ExceptionNoOp(CException* c)
	{
	}

	/// <summary>
	/// Records in the first word whether the module is a DLL, and the instance handle at offset 4.
	/// Only for a DLL does it call InternalDllMain with reason 1 (process attach);
	/// PostDllMainDestroy makes the matching reason-0 (detach) call under the same test.
	/// </summary>
	internal unsafe static PostDllMain* PostDllMainConstruct(PostDllMain* c)
	{
		*(int*)c = 0;
		*(int*)c = AfxIsModuleDll();
		HINSTANCE__* ptr = AfxGetInstanceHandleHelper();
		*(int*)((nint)c + 4) = (int)ptr;
		if (*(int*)c != 0)
		{
			InternalDllMain(ptr, 1u, null);
		}
		return c;
	}

	internal unsafe static void PostDllMainDestroy(PostDllMain* c)
	{
		if (*(int*)c != 0)
		{
			InternalDllMain((HINSTANCE__*)(*(int*)((nint)c + 4)), 0u, null);
		}
	}

	/// <summary>
	/// Calls RawDllMain with reason 1 and a null instance.
	/// </summary>
	internal unsafe static PostRawDllMain* PostRawDllMainConstruct(PostRawDllMain* c)
	{
		RawDllMain(null, 1u, null);
		return c;
	}

	/// <summary>
	/// Runs the attach call, then adds RawDllMainDetach to the module exit list so the detach call
	/// with reason 0 happens during exit processing.
	/// </summary>
	internal unsafe static void RawDllMainAttach()
	{
		RawDllMain(null, 1u, null);
		_atexit_m((delegate*<void>)(&RawDllMainDetach));
	}

	internal unsafe static void RawDllMainDetach()
	{
		RawDllMain(null, 0u, null);
	}

	/// <summary>
	/// Returns true when no DllMain reason is recorded (all bits set), and false while the reason
	/// is 1 or 0. Any other reason also counts as true.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsSafeDllMainState()
	{
		if (__native_dllmain_reason == uint.MaxValue)
		{
			return true;
		}
		return __native_dllmain_reason != 1u && __native_dllmain_reason != 0u;
	}

	/// <summary>
	/// Reports a failure raised while cleaning up after an earlier load failure, keeping both
	/// exceptions.
	/// </summary>
	internal static void ThrowNestedModuleLoadException(System.Exception innerException, System.Exception nestedException)
	{
		throw new global::b.ModuleLoadExceptionHandlerException("A nested exception occurred after the primary exception that caused the C++ module to fail to load.\n", innerException, nestedException);
	}

	internal static void ThrowModuleLoadException(string errorMessage)
	{
		throw new global::b.ModuleLoadException(errorMessage);
	}

	internal static void ThrowModuleLoadException(string errorMessage, System.Exception innerException)
	{
		throw new global::b.ModuleLoadException(errorMessage, innerException);
	}

	internal static void RegisterModuleUninitializer(global::System.EventHandler handler)
	{
		global::b.ModuleUninitializer._ModuleUninitializer.AddHandler(handler);
	}

	/// <summary>
	/// Rebuilds a System.Guid from the native GUID layout: a 4-byte field, two 2-byte fields, and
	/// eight single bytes at offsets 8 to 15.
	/// </summary>
	[SecuritySafeCritical]
	internal unsafe static global::System.Guid ToManagedGuid(_GUID* guid)
	{
		return new Guid((uint)(*(int*)guid), *(ushort*)((nint)guid + 4), *(ushort*)((nint)guid + 6), *(byte*)((nint)guid + 8), *(byte*)((nint)guid + 9), *(byte*)((nint)guid + 10), *(byte*)((nint)guid + 11), *(byte*)((nint)guid + 12), *(byte*)((nint)guid + 13), *(byte*)((nint)guid + 14), *(byte*)((nint)guid + 15));
	}

	[SecuritySafeCritical]
	internal unsafe static int DefaultDomainCallback(void* cookie)
	{
		global::System.GC.KeepAlive(int.MaxValue);
		return 0;
	}

	/// <summary>
	/// True when bbg() holds and aln is clear, or when bbh() holds, alp is clear and the native
	/// startup state is 0.
	/// </summary>
	[SecuritySafeCritical]
	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool NeedsNativeInitialization()
	{
		return (bbg() && !aln) || (bbh() && !alp && (int)__native_startup_state == 0);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsInitialized()
	{
		return alo;
	}

	/// <summary>
	/// Each Reset method returns one marker to its starting value (0, false or Unexecuted), so a
	/// later initialization pass starts over.
	/// </summary>
	internal static void ResetEntered()
	{
		moduleEntered = 0;
	}

	internal static void ResetUninitialized()
	{
		moduleUninitialized = 0;
	}

	internal static void ResetNativeInitializedFlag()
	{
		nativeInitializedFlag = false;
	}

	internal static void ResetPerProcessProgress()
	{
		perProcessProgress = global::b.Progress.State.Unexecuted;
	}

	internal static void ResetVtablesProgress()
	{
		vtablesProgress = global::b.Progress.State.Unexecuted;
	}

	internal static void ResetPerAppDomainProgress()
	{
		perAppDomainProgress = global::b.Progress.State.Unexecuted;
	}

	internal static void ResetNativeProgress()
	{
		nativeProgress = global::b.Progress.State.Unexecuted;
	}

	/// <summary>
	/// Stores this step's error text in the root before bbk runs, so a failure reported through
	/// GcRootGetString carries this message.
	/// </summary>
	[SecurityCritical]
	internal unsafe static void InitializeDefaultAppDomain(global::b.LanguageSupport* p)
	{
		GcRootAssign((gd*)p, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
		bbk();
	}

	/// <summary>
	/// Sets this step's failure message first, then adds DomainUnload to the module uninitializer.
	/// </summary>
	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static void InitializeUninitializer(global::b.LanguageSupport* p)
	{
		GcRootAssign((gd*)p, "The C++ module failed to load during registration for the unload events.\n");
		RegisterModuleUninitializer(DomainUnload);
	}

	[SecurityCritical]
	internal static void RunAppDomainExitCallbacks()
	{
		_app_exit_callback();
	}

	/// <summary>
	/// Runs the process exit callbacks and clears aln. Only when alt is set does it call _cexit,
	/// return the native startup state to uninitialized, and clear alt. alp is cleared in every
	/// case, and the result is 0.
	/// </summary>
	[SecurityCritical]
	internal unsafe static int ExitProcessCallback(void* cookie)
	{
		_exit_callback();
		aln = false;
		if (alt)
		{
			_cexit();
			__native_startup_state = __enative_startup_state.__uninitialized;
			alt = false;
		}
		alp = false;
		return 0;
	}

	/// <summary>
	/// Runs its teardown only once: moduleEntered must be nonzero, and Interlocked.Exchange lets
	/// only the first caller see moduleUninitialized as 0. The shared count alq is decremented
	/// before the app-domain exit callbacks run, and bcb is called afterwards only if that
	/// decrement reached 0.
	/// </summary>
	[ReliabilityContract(global::System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, global::System.Runtime.ConstrainedExecution.Cer.Success)]
	[SecurityCritical]
	[PrePrepareMethod]
	internal static void DomainUnload(object source, global::System.EventArgs arguments)
	{
		if (moduleEntered != 0 && Interlocked.Exchange(ref moduleUninitialized, 1) == 0)
		{
			bool flag = Interlocked.Decrement(ref alq) == 0;
			RunAppDomainExitCallbacks();
			if (flag)
			{
				bcb();
			}
		}
	}

	/// <summary>
	/// Undoes the increment made in LanguageSupportInitialize after a load failure, in the same
	/// order as DomainUnload. Any exception here is rethrown as a nested load exception holding
	/// both the original and the new failure. The second catch handles throws that are not
	/// System.Exception.
	/// </summary>
	[ReliabilityContract(global::System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, global::System.Runtime.ConstrainedExecution.Cer.Success)]
	[SecurityCritical]
	[DebuggerStepThrough]
	internal unsafe static void Cleanup(global::b.LanguageSupport* p, global::System.Exception innerException)
	{
		try
		{
			bool num = Interlocked.Decrement(ref alq) == 0;
			RunAppDomainExitCallbacks();
			if (num)
			{
				bcb();
			}
		}
		catch (global::System.Exception nestedException)
		{
			ThrowNestedModuleLoadException(innerException, nestedException);
		}
		catch
		{
			ThrowNestedModuleLoadException(innerException, null);
		}
	}

	/// <summary>
	/// Construction allocates the GC handle and destruction frees it. Every other GcRoot call needs
	/// the handle to exist.
	/// </summary>
	[SecurityCritical]
	internal unsafe static global::b.LanguageSupport* LanguageSupportConstruct(global::b.LanguageSupport* P_0)
	{
		GcRootConstruct((gd*)P_0);
		return P_0;
	}

	[SecurityCritical]
	internal unsafe static void LanguageSupportDestroy(global::b.LanguageSupport* p)
	{
		GcRootDestroy((gd*)p);
	}

	/// <summary>
	/// Initializes the module and turns any failure into a ModuleLoadException carrying whatever
	/// message the root holds at that moment.
	/// </summary>
	[ReliabilityContract(global::System.Runtime.ConstrainedExecution.Consistency.WillNotCorruptState, global::System.Runtime.ConstrainedExecution.Cer.Success)]
	[SecurityCritical]
	[DebuggerStepThrough]
	internal unsafe static void LanguageSupportInitialize(global::b.LanguageSupport* p)
	{
		bool flag = false;
		RuntimeHelpers.PrepareConstrainedRegions();
		try
		{
			GcRootAssign((gd*)p, "The C++ module failed to load.\n");
			// The increment happens in the finally of an empty try inside a constrained region, so
			// the increment and the flag update run together without interruption. The flag then
			// tells the catch blocks exactly whether Cleanup must undo the increment.
			RuntimeHelpers.PrepareConstrainedRegions();
			try
			{
			}
			finally
			{
				Interlocked.Increment(ref alq);
				flag = true;
			}
			// Later steps may overwrite the root's message, and whatever text is there when an
			// exception arrives is the one reported.
			bby(p);
		}
		catch (global::System.Exception innerException)
		{
			if (flag)
			{
				Cleanup(p, innerException);
			}
			ThrowModuleLoadException(GcRootGetString((gd*)p), innerException);
		}
		catch
		{
			if (flag)
			{
				Cleanup(p, null);
			}
			ThrowModuleLoadException(GcRootGetString((gd*)p), (global::System.Exception)null);
		}
	}

	/// <summary>
	/// Allocates a normal GC handle with no target and stores its value in the first word of p as a
	/// 32-bit int.
	/// </summary>
	[DebuggerStepThrough]
	[SecuritySafeCritical]
	internal unsafe static gd* GcRootConstruct(gd* p)
	{
		IntPtr intPtr = (IntPtr)GCHandle.Alloc(null);
		*(int*)p = (int)intPtr.ToPointer();
		return p;
	}

	/// <summary>
	/// Frees the handle and zeroes the stored value.
	/// </summary>
	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static void GcRootDestroy(gd* p)
	{
		((GCHandle)new IntPtr(*(int*)p)).Free();
		*(int*)p = 0;
	}

	/// <summary>
	/// Replaces the handle's target with the given string; the handle itself stays the same.
	/// </summary>
	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static gd* GcRootAssign(gd* p, string target)
	{
		GCHandle handle = (GCHandle)new IntPtr(*(int*)p);
		handle.Target = target;
		return p;
	}

	/// <summary>
	/// Casts the target back to a string. The target is null until GcRootAssign has run.
	/// </summary>
	[SecuritySafeCritical]
	internal unsafe static string GcRootGetString(gd* p)
	{
		return (string)((GCHandle)new IntPtr(*(int*)p)).Target;
	}

	/// <summary>
	/// Turns the raw lockHandle back into a GCHandle boxed as ValueType, or returns null when none
	/// is stored.
	/// </summary>
	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static ValueType GetLockHandle()
	{
		if (lockHandle != null)
		{
			IntPtr intPtr = new IntPtr(lockHandle);
			return (ValueType)GCHandle.FromIntPtr(intPtr);
		}
		return null;
	}

	/// <summary>
	/// Clears lockHandle before handing the new lock object to bco.
	/// </summary>
	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static void SetLockObject(object value)
	{
		lockHandle = null;
		bco(value);
	}

	/// <summary>
	/// The lock counts as created when bcp returns a non-null object.
	/// </summary>
	[SecuritySafeCritical]
	[DebuggerStepThrough]
	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsLockCreated()
	{
		return bcp() != null;
	}

	/// <summary>
	/// On the first reference it creates the lock object and resets the count to 0 before
	/// incrementing, so the count starts at 1.
	/// </summary>
	[SecurityCritical]
	[DebuggerStepThrough]
	internal unsafe static void AddLockRef()
	{
		if (!IsLockCreated())
		{
			SetLockObject(new object());
			lockRefCount = 0;
		}
		lockRefCount++;
	}

	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static void RemoveLockRef()
	{
		lockRefCount--;
		if (lockRefCount == 0)
		{
			bcq();
		}
	}

	/// <summary>
	/// Enters and exits the monitor of the object bcp returns. AcquireLock and ReleaseLock check
	/// IsLockCreated before calling these.
	/// </summary>
	[SecurityCritical]
	[DebuggerStepThrough]
	internal unsafe static void EnterLock()
	{
		Monitor.Enter(bcp());
	}

	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static void ExitLock()
	{
		Monitor.Exit(bcp());
	}

	/// <summary>
	/// Returns whether the lock was taken. False means no lock object exists and nothing was
	/// entered.
	/// </summary>
	[SecurityCritical]
	[DebuggerStepThrough]
	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool AcquireLock()
	{
		bool result = false;
		if (IsLockCreated())
		{
			EnterLock();
			result = true;
		}
		return result;
	}

	[DebuggerStepThrough]
	[SecurityCritical]
	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool ReleaseLock()
	{
		bool result = false;
		if (IsLockCreated())
		{
			ExitLock();
			result = true;
		}
		return result;
	}

	/// <summary>
	/// Adds a reference, creating the lock if needed, then reports whether it exists.
	/// </summary>
	[SecurityCritical]
	[DebuggerStepThrough]
	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool AddRefAndCheckLock()
	{
		AddLockRef();
		return IsLockCreated();
	}

	[DebuggerStepThrough]
	[SecurityCritical]
	internal static void RemoveRef()
	{
		RemoveLockRef();
	}

	/// <summary>
	/// Appends func to an exit-callback table. The table's begin and end pointers are stored
	/// encoded, and its capacity in entries is in *__pexit_list_size. Returns 0 when func was
	/// stored, and -1 when func is null, the lock does not exist, or memory ran out. The whole
	/// update runs under the lock, which is released in the finally even if an exception escapes.
	/// </summary>
	[SecurityCritical]
	internal unsafe static int _atexit_helper(delegate*<void> func, uint* __pexit_list_size, delegate*<void>** __ponexitend_e, delegate*<void>** __ponexitbegin_e)
	{
		delegate*<void> registered = null;
		if (func == null)
		{
			return -1;
		}
		if (AcquireLock())
		{
			try
			{
				try
				{
					delegate*<void>* begin = (delegate*<void>*)DecodePointer(*__ponexitbegin_e);
					delegate*<void>* end = (delegate*<void>*)DecodePointer(*__ponexitend_e);
					// usedBytes/4 is the number of entries stored. The table is full when that
					// count exceeds capacity minus one: with capacity 32, 31 entries still fit and
					// 32 trigger growth.
					int usedBytes = (int)((nint)end - (nint)begin);
					if (*__pexit_list_size - 1 < (uint)usedBytes >> 2)
					{
						try
						{
							// Growth adds the current byte size, capped at 2048 bytes, and raises
							// the capacity by the same number of entries, capped at 512. So 32
							// becomes 64 (256 bytes), 512 becomes 1024 (4096 bytes), and 1024
							// becomes 1536 (6144 bytes).
							uint bytes = *__pexit_list_size * 4;
							uint growth = (bytes < 2048u) ? bytes : 2048u;
							IntPtr block = Marshal.ReAllocHGlobal(new IntPtr(begin), new IntPtr((int)(bytes + growth)));
							// end is rebuilt from the new block plus the saved byte offset,
							// because the old pointers are no longer valid after reallocation.
							end = (delegate*<void>*)((nint)block.ToPointer() + usedBytes);
							begin = (delegate*<void>*)block.ToPointer();
							uint size = *__pexit_list_size;
							*__pexit_list_size = size + ((512u < size) ? 512u : size);
						}
						catch (OutOfMemoryException)
						{
							// If the larger reallocation fails, it retries with a smaller block
							// and keeps end at the same offset from the new begin.
							IntPtr block = Marshal.ReAllocHGlobal(new IntPtr(begin), new IntPtr((int)(*__pexit_list_size * 4 + 8)));
							end = (delegate*<void>*)((nint)block.ToPointer() - (nint)begin + (nint)end);
							begin = (delegate*<void>*)block.ToPointer();
							*__pexit_list_size += 4;
						}
					}
					*end = func;
					end++;
					// registered records success. The pointers are encoded and written back only
					// after the new entry is in place.
					registered = func;
					*__ponexitbegin_e = (delegate*<void>*)EncodePointer(begin);
					*__ponexitend_e = (delegate*<void>*)EncodePointer(end);
				}
				catch (OutOfMemoryException)
				{
				}
			}
			finally
			{
				ReleaseLock();
			}
			// An out-of-memory failure inside leaves registered null, so the call reports -1 after
			// the lock is released.
			if (registered != null)
			{
				return 0;
			}
		}
		return -1;
	}

	/// <summary>
	/// Adds a lock reference and, when the lock exists, allocates a 128-byte table of 32 entries.
	/// aly and alz both get the encoded start pointer, meaning the table is empty, and alx is set
	/// to 32. Returns 1 only when the table was set up.
	/// </summary>
	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static int _initatexit_m()
	{
		int num = 0;
		if (AddRefAndCheckLock())
		{
			IntPtr intPtr = Marshal.AllocHGlobal(128);
			aly = (delegate*<void>*)EncodePointer(intPtr.ToPointer());
			alz = aly;
			alx = 32u;
			num = 1;
		}
		return num;
	}

	/// <summary>
	/// Does the same setup for the per-appdomain table fields, except that it returns 1 even when
	/// the lock does not exist and no table was allocated.
	/// </summary>
	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static int _initatexit_app_domain()
	{
		if (AddRefAndCheckLock())
		{
			IntPtr intPtr = Marshal.AllocHGlobal(128);
			__onexitbegin_app_domain = (delegate*<void>*)EncodePointer(intPtr.ToPointer());
			__onexitend_app_domain = __onexitbegin_app_domain;
			__exit_list_size_app_domain = 32u;
		}
		return 1;
	}

	/// <summary>
	/// Returns the handle of the module that defines b.ThisModule, which ResolveFunctionPointer
	/// uses to look up tokens.
	/// </summary>
	[DebuggerStepThrough]
	internal static System.ModuleHandle GetThisModuleHandle()
	{
		return typeof(b.ThisModule).Module.ModuleHandle;
	}

	/// <summary>
	/// Treats the pointer value as a metadata method token, resolves it within this module, and
	/// returns the method's native entry point. A value that is not a valid method token in this
	/// module makes ResolveMethodHandle throw.
	/// </summary>
	[SecurityCritical]
	[DebuggerStepThrough]
	internal unsafe static delegate*<void*> ResolveFunctionPointer(delegate*<void*> methodToken)
	{
		ModuleHandle moduleHandle = GetThisModuleHandle();
		RuntimeMethodHandle runtimeMethodHandle = moduleHandle.ResolveMethodHandle((int)methodToken);
		IntPtr functionPointer = runtimeMethodHandle.GetFunctionPointer();
		return (delegate*<void*>)functionPointer.ToPointer();
	}
}
