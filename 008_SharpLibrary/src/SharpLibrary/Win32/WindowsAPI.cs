using System;
using System.Collections;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using SharpLibrary.General;
using SharpLibrary.WinControls;

namespace SharpLibrary.Win32
{
	/// <summary>
	/// The Windows calls of the library. On other systems (Mono) these DLLs do not exist: the
	/// members a control's job passes through give their result from managed code there, on the
	/// managed window (Control or NativeWindow) that owns the handle.
	/// </summary>
	public class WindowsAPI
	{
		#region Constants
		public const int WM_PAINT = 0x000F;
		public const int WM_NCCALCSIZE = 0x0083;
		public const int WM_MOUSEMOVE = 0x0200;
		public const int WM_LBUTTONDOWN = 0x0201;
		public const int WM_LBUTTONUP = 0x0202;
		public const int WM_THEMECHANGED = 0x031A;
		public const int EM_SETMARGINS = 0x00D3;
		public const int EC_LEFTMARGIN = 0x1;
		public const int EC_RIGHTMARGIN = 0x2;
		public const int LB_GETTOPINDEX = 0x018E;
		public const int LB_GETITEMRECT = 0x0198;
		public const int RASTER_FONTTYPE = 0x1;
		public const int DEVICE_FONTTYPE = 0x2;
		public const int TRUETYPE_FONTTYPE = 0x4;

		public enum EditMessages
		{
			EM_SETMARGINS = 0x00D3
		}

		public enum EditMargins
		{
			EC_LEFTMARGIN = 0x1,
			EC_RIGHTMARGIN = 0x2
		}
		#endregion

		#region Managed device contexts
		// Off Windows a device context is the HDC of a managed Graphics and a solid brush is a
		// colour; both are kept here until they are released.
		private static readonly Hashtable managedDCs = new Hashtable();
		private static readonly Hashtable managedBrushes = new Hashtable();
		private static int lastManagedBrush;
		#endregion

		private WindowsAPI()
		{
		}

		#region Windows and messages
		[DllImport("user32.dll", EntryPoint = "GetDlgItem")]
		private static extern IntPtr GetDlgItemNative(IntPtr hDlg, int nIDDlgItem);

		[DllImport("user32.dll", EntryPoint = "SendMessage")]
		private static extern int SendMessageNative(IntPtr hWnd, int msg, int wParam, int lParam);

		[DllImport("user32.dll", EntryPoint = "SendMessage")]
		private static extern int SendMessageNative(IntPtr hWnd, int msg, int wParam, IntPtr lParam);

		[DllImport("user32.dll", EntryPoint = "SendMessage", CharSet = CharSet.Unicode)]
		private static extern int SendMessageNative(IntPtr hWnd, int msg, int wParam, ref TOOLINFO lParam);

		[DllImport("user32.dll", EntryPoint = "SendMessage")]
		private static extern int SendMessageNative(IntPtr hWnd, int msg, int wParam, ref RECT lParam);

		[DllImport("user32.dll", EntryPoint = "GetParent")]
		private static extern IntPtr GetParentNative(IntPtr hWnd);

		[DllImport("user32.dll", EntryPoint = "SetParent")]
		private static extern IntPtr SetParentNative(IntPtr hWndChild, IntPtr hWndNewParent);

		[DllImport("user32.dll", EntryPoint = "SetFocus")]
		private static extern IntPtr SetFocusNative(IntPtr hWnd);

		[DllImport("user32.dll", EntryPoint = "GetFocus")]
		private static extern IntPtr GetFocusNative();

		[DllImport("user32.dll", EntryPoint = "IsWindow")]
		private static extern int IsWindowNative(IntPtr hWnd);

		[DllImport("user32.dll", EntryPoint = "IsWindowVisible")]
		private static extern int IsWindowVisibleNative(IntPtr hWnd);

		[DllImport("user32.dll", EntryPoint = "GetWindowText", CharSet = CharSet.Auto)]
		private static extern int GetWindowTextNative(IntPtr hWnd, StringBuilder lpString, int nMaxCount);

		[DllImport("user32.dll", EntryPoint = "SetWindowText", CharSet = CharSet.Auto)]
		private static extern bool SetWindowTextNative(IntPtr hWnd, string lpString);

		[DllImport("user32.dll", EntryPoint = "MessageBeep")]
		private static extern bool MessageBeepNative(int type);

		/// <summary>
		/// Off Windows the one dialog item found is the edit window (1001) of a combo box, which
		/// Mono keeps in a field.
		/// </summary>
		public static IntPtr GetDlgItem(IntPtr hDlg, int nIDDlgItem)
		{
			if (OSVersion.IsWindows())
				return GetDlgItemNative(hDlg, nIDDlgItem);
			ComboBox combo = FromHandle(hDlg) as ComboBox;
			FieldInfo edit = typeof(ComboBox).GetField("textbox_ctrl", BindingFlags.NonPublic | BindingFlags.Instance);
			Control editControl = nIDDlgItem == 1001 && combo != null && edit != null ? (Control)edit.GetValue(combo) : null;
			return editControl != null ? editControl.Handle : IntPtr.Zero;
		}

		/// <summary>
		/// Off Windows the message goes to the WndProc of the managed window that owns the
		/// handle, which gives the result; a handle no managed window owns answers 0.
		/// </summary>
		public static int SendMessage(IntPtr hWnd, int msg, int wParam, int lParam)
		{
			return OSVersion.IsWindows() ? SendMessageNative(hWnd, msg, wParam, lParam) : SendManagedMessage(hWnd, msg, wParam, new IntPtr(lParam));
		}

		public static int SendMessage(IntPtr hWnd, int msg, int wParam, IntPtr lParam)
		{
			return OSVersion.IsWindows() ? SendMessageNative(hWnd, msg, wParam, lParam) : SendManagedMessage(hWnd, msg, wParam, lParam);
		}

		public static int SendMessage(IntPtr hWnd, int msg, int wParam, ref TOOLINFO lParam)
		{
			return OSVersion.IsWindows() ? SendMessageNative(hWnd, msg, wParam, ref lParam) : SendManagedMessage(hWnd, msg, wParam, ref lParam);
		}

		public static int SendMessage(IntPtr hWnd, int msg, int wParam, ref RECT lParam)
		{
			return OSVersion.IsWindows() ? SendMessageNative(hWnd, msg, wParam, ref lParam) : SendManagedMessage(hWnd, msg, wParam, ref lParam);
		}

		private static int SendManagedMessage(IntPtr hWnd, int msg, int wParam, IntPtr lParam)
		{
			if (msg == EM_SETMARGINS)
				return SetManagedMargins(FromHandle(hWnd) as TextBoxBase, wParam, lParam.ToInt32());
			NativeWindow window = NativeWindow.FromHandle(hWnd);
			if (window == null)
				return 0;
			object[] args = new object[] { Message.Create(hWnd, msg, new IntPtr(wParam), lParam) };
			typeof(NativeWindow).GetMethod("WndProc", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(window, args);
			return ((Message)args[0]).Result.ToInt32();
		}

		/// <summary>
		/// Mono's text box keeps its margins in its document, which lays the text out between
		/// them (scrolled text is not clipped to them).
		/// </summary>
		private static int SetManagedMargins(TextBoxBase box, int margins, int widths)
		{
			const BindingFlags field = BindingFlags.NonPublic | BindingFlags.Instance;
			FieldInfo documentField = typeof(TextBoxBase).GetField("document", field);
			object document = box != null && documentField != null ? documentField.GetValue(box) : null;
			if (document == null)
				return 0;
			if ((margins & EC_LEFTMARGIN) != 0)
				document.GetType().GetField("left_margin", field).SetValue(document, widths & 0xFFFF);
			if ((margins & EC_RIGHTMARGIN) != 0)
				document.GetType().GetField("right_margin", field).SetValue(document, widths >> 16);
			typeof(TextBoxBase).GetMethod("CalculateDocument", field).Invoke(box, null);
			box.Invalidate();
			return 0;
		}

		/// <summary>
		/// The structure travels in unmanaged memory, as with Windows, and is read back after.
		/// </summary>
		private static int SendManagedMessage<T>(IntPtr hWnd, int msg, int wParam, ref T lParam) where T : struct
		{
			IntPtr buffer = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(T)));
			try
			{
				Marshal.StructureToPtr(lParam, buffer, false);
				int result = SendManagedMessage(hWnd, msg, wParam, buffer);
				lParam = (T)Marshal.PtrToStructure(buffer, typeof(T));
				Marshal.DestroyStructure(buffer, typeof(T));
				return result;
			}
			finally
			{
				Marshal.FreeHGlobal(buffer);
			}
		}

		/// <summary>
		/// The control that owns the handle, null for none: Mono's Control.FromHandle throws for
		/// a window that another NativeWindow owns.
		/// </summary>
		private static Control FromHandle(IntPtr hWnd)
		{
			NativeWindow window = NativeWindow.FromHandle(hWnd);
			return window != null && window.GetType().DeclaringType == typeof(Control) ? Control.FromHandle(hWnd) : null;
		}

		/// <summary>
		/// Turns off redrawing of the window until EndUpdate.
		/// </summary>
		public static void BeginUpdate(IntPtr hWnd)
		{
			SendMessage(hWnd, Msg.WM_SETREDRAW, 0, 0);
		}

		public static void EndUpdate(IntPtr hWnd)
		{
			SendMessage(hWnd, Msg.WM_SETREDRAW, 1, 0);
		}

		public static IntPtr GetParent(IntPtr hWnd)
		{
			if (OSVersion.IsWindows())
				return GetParentNative(hWnd);
			Control control = FromHandle(hWnd);
			return control != null && control.Parent != null ? control.Parent.Handle : IntPtr.Zero;
		}

		/// <summary>
		/// Off Windows the control moves into the managed parent's Controls; a zero parent takes
		/// it out of its parent. Gives the previous parent.
		/// </summary>
		public static IntPtr SetParent(IntPtr hWndChild, IntPtr hWndNewParent)
		{
			if (OSVersion.IsWindows())
				return SetParentNative(hWndChild, hWndNewParent);
			IntPtr oldParent = GetParent(hWndChild);
			Control child = FromHandle(hWndChild);
			if (child != null)
				child.Parent = FromHandle(hWndNewParent);
			return oldParent;
		}

		public static IntPtr GetFocus()
		{
			if (OSVersion.IsWindows())
				return GetFocusNative();
			foreach (Form form in Application.OpenForms)
			{
				Control focused = FindFocused(form);
				if (focused != null)
					return focused.Handle;
			}
			return IntPtr.Zero;
		}

		private static Control FindFocused(Control control)
		{
			if (control.Focused)
				return control;
			foreach (Control child in control.Controls)
			{
				Control focused = FindFocused(child);
				if (focused != null)
					return focused;
			}
			return null;
		}

		/// <summary>
		/// Off Windows a window cannot be left without a focused control, so a zero handle keeps
		/// the focus where it is.
		/// </summary>
		public static IntPtr SetFocus(IntPtr hWnd)
		{
			if (OSVersion.IsWindows())
				return SetFocusNative(hWnd);
			IntPtr oldFocus = GetFocus();
			Control control = FromHandle(hWnd);
			if (control != null)
				control.Focus();
			return oldFocus;
		}

		public static int IsWindow(IntPtr hWnd)
		{
			if (OSVersion.IsWindows())
				return IsWindowNative(hWnd);
			return NativeWindow.FromHandle(hWnd) != null ? 1 : 0;
		}

		public static int IsWindowVisible(IntPtr hWnd)
		{
			if (OSVersion.IsWindows())
				return IsWindowVisibleNative(hWnd);
			Control control = FromHandle(hWnd);
			return control != null && control.Visible ? 1 : 0;
		}

		public static int GetWindowText(IntPtr hWnd, StringBuilder lpString, int nMaxCount)
		{
			if (OSVersion.IsWindows())
				return GetWindowTextNative(hWnd, lpString, nMaxCount);
			Control control = FromHandle(hWnd);
			string text = control != null ? control.Text : string.Empty;
			if (text.Length > nMaxCount - 1)
				text = text.Substring(0, nMaxCount - 1);
			lpString.Length = 0;
			lpString.Append(text);
			return text.Length;
		}

		public static bool SetWindowText(IntPtr hWnd, string lpString)
		{
			if (OSVersion.IsWindows())
				return SetWindowTextNative(hWnd, lpString);
			Control control = FromHandle(hWnd);
			if (control != null)
				control.Text = lpString;
			return control != null;
		}

		public static bool MessageBeep(int type)
		{
			if (OSVersion.IsWindows())
				return MessageBeepNative(type);
			System.Media.SystemSounds.Beep.Play();
			return true;
		}

		public static int MAKELONG(int low, int high)
		{
			return (high << 16) | (low & 0xFFFF);
		}

		public static int MAKELPARAM(int low, int high)
		{
			return MAKELONG(low, high);
		}

		public static int HIGH_ORDER(int param)
		{
			return (param >> 16) & 0xFFFF;
		}

		/// <summary>
		/// The signed client coordinates packed in the LPARAM of a mouse message.
		/// </summary>
		public static Point GetPointFromLPARAM(int lParam)
		{
			return new Point((short)(lParam & 0xFFFF), (short)(lParam >> 16));
		}

		public static Point GetPointFromLPARAM(IntPtr lParam)
		{
			return GetPointFromLPARAM((int)lParam.ToInt64());
		}
		#endregion

		#region Window position
		[DllImport("user32.dll", EntryPoint = "GetWindowRect")]
		private static extern bool GetWindowRectNative(IntPtr hWnd, ref RECT rect);

		[DllImport("user32.dll", EntryPoint = "GetClientRect")]
		private static extern bool GetClientRectNative(IntPtr hWnd, ref RECT rect);

		[DllImport("user32.dll", EntryPoint = "SetWindowPos")]
		private static extern bool SetWindowPosNative(IntPtr hWnd, IntPtr hWndInsertAfter, int x, int y, int cx, int cy, SetWindowPosFlags flags);

		[DllImport("user32.dll", EntryPoint = "WindowFromPoint")]
		private static extern IntPtr WindowFromPointNative(POINT point);

		[DllImport("user32.dll", EntryPoint = "ChildWindowFromPointEx")]
		private static extern IntPtr ChildWindowFromPointExNative(IntPtr hWndParent, POINT point, ChildFromPointFlags flags);

		[DllImport("user32.dll")]
		private static extern int GetWindowLong(IntPtr hWnd, int nIndex);

		[DllImport("user32.dll")]
		private static extern int SetWindowLong(IntPtr hWnd, int nIndex, int dwNewLong);

		/// <summary>
		/// The window's bounds in screen coordinates.
		/// </summary>
		public static Rectangle GetWindowRect(IntPtr hWnd)
		{
			RECT rect = new RECT();
			if (OSVersion.IsWindows())
			{
				GetWindowRectNative(hWnd, ref rect);
				return ConversionUtil.RectangleFromRECT(rect);
			}
			Control control = FromHandle(hWnd);
			if (control == null)
				return Rectangle.Empty;
			return control.Parent != null ? control.Parent.RectangleToScreen(control.Bounds) : control.Bounds;
		}

		public static Rectangle GetClientRect(IntPtr hWnd)
		{
			RECT rect = new RECT();
			GetClientRect(hWnd, ref rect);
			return ConversionUtil.RectangleFromRECT(rect);
		}

		public static bool GetClientRect(IntPtr hWnd, ref RECT rect)
		{
			if (OSVersion.IsWindows())
				return GetClientRectNative(hWnd, ref rect);
			Control control = FromHandle(hWnd);
			if (control == null)
				return false;
			rect = ConversionUtil.RECTFromRectangle(control.ClientRectangle);
			return true;
		}

		/// <summary>
		/// Off Windows a managed control takes the new bounds the flags leave free, and a window
		/// put on top of the z-order comes to the front.
		/// </summary>
		public static bool SetWindowPos(IntPtr hWnd, IntPtr hWndInsertAfter, int x, int y, int cx, int cy, SetWindowPosFlags flags)
		{
			if (OSVersion.IsWindows())
				return SetWindowPosNative(hWnd, hWndInsertAfter, x, y, cx, cy, flags);
			Control control = FromHandle(hWnd);
			if (control == null)
				return false;
			if ((flags & SetWindowPosFlags.SWP_NOMOVE) == 0)
				control.Location = new Point(x, y);
			if ((flags & SetWindowPosFlags.SWP_NOSIZE) == 0)
				control.Size = new Size(cx, cy);
			if ((flags & SetWindowPosFlags.SWP_NOZORDER) == 0 && hWndInsertAfter.ToInt32() == HWND.HWND_TOPMOST)
				control.BringToFront();
			return true;
		}

		/// <summary>
		/// The deepest visible window under a screen point.
		/// </summary>
		public static IntPtr WindowFromPoint(POINT point)
		{
			if (OSVersion.IsWindows())
				return WindowFromPointNative(point);
			Point screenPoint = new Point(point.x, point.y);
			foreach (Form form in Application.OpenForms)
			{
				if (!form.Visible || !form.Bounds.Contains(screenPoint))
					continue;
				Control found = form;
				Control child;
				while ((child = found.GetChildAtPoint(found.PointToClient(screenPoint), GetChildAtPointSkip.Invisible)) != null)
					found = child;
				return found.Handle;
			}
			return IntPtr.Zero;
		}

		/// <summary>
		/// The child of the window under a point in its client coordinates; the window itself
		/// when no child is there, and zero when the point lies outside it.
		/// </summary>
		public static IntPtr ChildWindowFromPointEx(IntPtr hWndParent, POINT point, ChildFromPointFlags flags)
		{
			if (OSVersion.IsWindows())
				return ChildWindowFromPointExNative(hWndParent, point, flags);
			Control parent = FromHandle(hWndParent);
			Point clientPoint = new Point(point.x, point.y);
			if (parent == null || !parent.ClientRectangle.Contains(clientPoint))
				return IntPtr.Zero;
			GetChildAtPointSkip skip = (flags & ChildFromPointFlags.CWP_SKIPINVISIBLE) != 0 ? GetChildAtPointSkip.Invisible : GetChildAtPointSkip.None;
			Control child = parent.GetChildAtPoint(clientPoint, skip);
			return child != null ? child.Handle : hWndParent;
		}

		/// <summary>
		/// Gives the window the non-client frame of the border style (the widths ControlEx
		/// counts). Mono's controls know only a single and a sunken 3D frame: the thin styles
		/// take the first, the thick ones the second.
		/// </summary>
		public static void SetBorderExStyle(IntPtr hWnd, BorderStyleEx borderStyle)
		{
			if (!OSVersion.IsWindows())
			{
				Control control = FromHandle(hWnd);
				BorderStyle frame = borderStyle == BorderStyleEx.None ? BorderStyle.None :
					borderStyle == BorderStyleEx.FixedSingle || borderStyle == BorderStyleEx.StaticEdge ? BorderStyle.FixedSingle : BorderStyle.Fixed3D;
				PropertyInfo monoBorder = typeof(Control).GetProperty("InternalBorderStyle", BindingFlags.NonPublic | BindingFlags.Instance);
				if (control != null && monoBorder != null)
					monoBorder.SetValue(control, frame, null);
				return;
			}

			const int GWL_STYLE = -16, GWL_EXSTYLE = -20;
			const int WS_BORDER = 0x00800000, WS_THICKFRAME = 0x00040000;
			const int WS_EX_DLGMODALFRAME = 0x1, WS_EX_CLIENTEDGE = 0x200, WS_EX_STATICEDGE = 0x20000;

			int style = GetWindowLong(hWnd, GWL_STYLE) & ~(WS_BORDER | WS_THICKFRAME);
			int exStyle = GetWindowLong(hWnd, GWL_EXSTYLE) & ~(WS_EX_DLGMODALFRAME | WS_EX_CLIENTEDGE | WS_EX_STATICEDGE);
			switch (borderStyle)
			{
				case BorderStyleEx.FixedSingle: style |= WS_BORDER; break;
				case BorderStyleEx.Fixed3D: exStyle |= WS_EX_CLIENTEDGE; break;
				case BorderStyleEx.StaticEdge: exStyle |= WS_EX_STATICEDGE; break;
				case BorderStyleEx.ModalFrame: exStyle |= WS_EX_DLGMODALFRAME; break;
				case BorderStyleEx.ThickFrame: style |= WS_THICKFRAME; break;
				case BorderStyleEx.RaisedFrame: exStyle |= WS_EX_DLGMODALFRAME | WS_EX_CLIENTEDGE; break;
			}
			SetWindowLong(hWnd, GWL_STYLE, style);
			SetWindowLong(hWnd, GWL_EXSTYLE, exStyle);
			SetWindowPosNative(hWnd, IntPtr.Zero, 0, 0, 0, 0, SetWindowPosFlags.SWP_NOMOVE | SetWindowPosFlags.SWP_NOSIZE |
				SetWindowPosFlags.SWP_NOZORDER | SetWindowPosFlags.SWP_NOACTIVATE | SetWindowPosFlags.SWP_FRAMECHANGED);
		}

		#endregion

		#region Invalidation and painting
		[DllImport("user32.dll", EntryPoint = "InvalidateRect")]
		private static extern int InvalidateRectNative(IntPtr hWnd, IntPtr lpRect, int bErase);

		[DllImport("user32.dll", EntryPoint = "InvalidateRect")]
		private static extern int InvalidateRectNative(IntPtr hWnd, ref RECT lpRect, int bErase);

		[DllImport("user32.dll", EntryPoint = "RedrawWindow")]
		private static extern bool RedrawWindowNative(IntPtr hWnd, ref RECT rcUpdate, IntPtr hrgnUpdate, RedrawWindowFlags flags);

		[DllImport("user32.dll", EntryPoint = "BeginPaint")]
		private static extern IntPtr BeginPaintNative(IntPtr hWnd, ref PAINTSTRUCT ps);

		[DllImport("user32.dll", EntryPoint = "EndPaint")]
		private static extern bool EndPaintNative(IntPtr hWnd, ref PAINTSTRUCT ps);

		/// <summary>
		/// Off Windows the managed control repaints its whole client area.
		/// </summary>
		public static int InvalidateRect(IntPtr hWnd, IntPtr lpRect, int bErase)
		{
			if (OSVersion.IsWindows())
				return InvalidateRectNative(hWnd, lpRect, bErase);
			Control control = FromHandle(hWnd);
			if (control != null)
				control.Invalidate();
			return 1;
		}

		public static int InvalidateRect(IntPtr hWnd, ref RECT lpRect, int bErase)
		{
			if (OSVersion.IsWindows())
				return InvalidateRectNative(hWnd, ref lpRect, bErase);
			Control control = FromHandle(hWnd);
			if (control != null)
				control.Invalidate(ConversionUtil.RectangleFromRECT(lpRect));
			return 1;
		}

		public static bool RedrawWindow(IntPtr hWnd, ref RECT rcUpdate, IntPtr hrgnUpdate, RedrawWindowFlags flags)
		{
			if (OSVersion.IsWindows())
				return RedrawWindowNative(hWnd, ref rcUpdate, hrgnUpdate, flags);
			Control control = FromHandle(hWnd);
			if (control == null)
				return false;
			control.Invalidate(ConversionUtil.RectangleFromRECT(rcUpdate), (flags & RedrawWindowFlags.AllChildren) != 0);
			if ((flags & RedrawWindowFlags.EraseNow) != 0)
				control.Update();
			return true;
		}

		/// <summary>
		/// Off Windows the paint DC draws on the managed window and the whole client area is
		/// to be painted.
		/// </summary>
		public static IntPtr BeginPaint(IntPtr hWnd, ref PAINTSTRUCT ps)
		{
			if (OSVersion.IsWindows())
				return BeginPaintNative(hWnd, ref ps);
			ps.hdc = GetManagedDC(hWnd);
			GetClientRect(hWnd, ref ps.rcPaint);
			return ps.hdc;
		}

		public static bool EndPaint(IntPtr hWnd, ref PAINTSTRUCT ps)
		{
			if (OSVersion.IsWindows())
				return EndPaintNative(hWnd, ref ps);
			ReleaseDC(hWnd, ps.hdc);
			return true;
		}
		#endregion

		#region Hooks
		public delegate IntPtr HookProc(int code, IntPtr wparam, IntPtr lparam);

		[DllImport("user32.dll", EntryPoint = "SetWindowsHookEx")]
		private static extern IntPtr SetWindowsHookExNative(WindowsHookCodes hookid, HookProc pfnhook, IntPtr hinst, int threadid);

		[DllImport("user32.dll", EntryPoint = "UnhookWindowsHookEx")]
		private static extern bool UnhookWindowsHookExNative(IntPtr hhook);

		[DllImport("user32.dll", EntryPoint = "CallNextHookEx")]
		private static extern IntPtr CallNextHookExNative(IntPtr hhook, int code, IntPtr wparam, IntPtr lparam);

		[DllImport("kernel32.dll", EntryPoint = "GetCurrentThreadId")]
		private static extern int GetCurrentThreadIdNative();

		private static readonly Hashtable managedHooks = new Hashtable();
		private static int lastManagedHook;

		/// <summary>
		/// Off Windows a mouse hook is a message filter of this thread: it sees each mouse
		/// message the thread takes from its queue, with a MOUSEHOOKSTRUCT, before the window
		/// does.
		/// </summary>
		public static IntPtr SetWindowsHookEx(WindowsHookCodes hookid, HookProc pfnhook, IntPtr hinst, int threadid)
		{
			if (OSVersion.IsWindows())
				return SetWindowsHookExNative(hookid, pfnhook, hinst, threadid);
			MouseHookFilter filter = new MouseHookFilter(pfnhook);
			Application.AddMessageFilter(filter);
			IntPtr hook = new IntPtr(++lastManagedHook);
			managedHooks[hook] = filter;
			return hook;
		}

		public static bool UnhookWindowsHookEx(IntPtr hhook)
		{
			if (OSVersion.IsWindows())
				return UnhookWindowsHookExNative(hhook);
			MouseHookFilter filter = (MouseHookFilter)managedHooks[hhook];
			if (filter == null)
				return false;
			managedHooks.Remove(hhook);
			Application.RemoveMessageFilter(filter);
			return true;
		}

		/// <summary>
		/// Off Windows no other hook is chained.
		/// </summary>
		public static IntPtr CallNextHookEx(IntPtr hhook, int code, IntPtr wparam, IntPtr lparam)
		{
			return OSVersion.IsWindows() ? CallNextHookExNative(hhook, code, wparam, lparam) : IntPtr.Zero;
		}

		public static int GetCurrentThreadId()
		{
			return OSVersion.IsWindows() ? GetCurrentThreadIdNative() : Thread.CurrentThread.ManagedThreadId;
		}

		private class MouseHookFilter : IMessageFilter
		{
			private readonly HookProc hookProc;

			public MouseHookFilter(HookProc hookProc)
			{
				this.hookProc = hookProc;
			}

			public bool PreFilterMessage(ref Message m)
			{
				// Client (0x200-0x20D) and non-client (0xA0-0xAD) mouse messages.
				if ((m.Msg < 0x200 || m.Msg > 0x20D) && (m.Msg < 0xA0 || m.Msg > 0xAD))
					return false;
				MOUSEHOOKSTRUCT hookStruct = new MOUSEHOOKSTRUCT();
				hookStruct.pt.x = Cursor.Position.X;
				hookStruct.pt.y = Cursor.Position.Y;
				hookStruct.hwnd = m.HWnd;
				IntPtr buffer = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(MOUSEHOOKSTRUCT)));
				try
				{
					Marshal.StructureToPtr(hookStruct, buffer, false);
					hookProc(0, new IntPtr(m.Msg), buffer);
				}
				finally
				{
					Marshal.FreeHGlobal(buffer);
				}
				return false;
			}
		}
		#endregion

		#region Themes
		[DllImport("uxtheme.dll", CharSet = CharSet.Unicode)]
		private static extern int SetWindowTheme(IntPtr hWnd, string pszSubAppName, string pszSubIdList);

		/// <summary>
		/// WinForms loads version 6 of the common controls exactly when it renders with visual
		/// styles; other systems have no common controls.
		/// </summary>
		public static bool IsCommonCtrl6()
		{
			return OSVersion.IsWindows() && Application.RenderWithVisualStyles;
		}

		/// <summary>
		/// The themes are on for this program; other systems have no XP themes.
		/// </summary>
		public static bool IsWindowsXPThemeEnabled()
		{
			return OSVersion.IsWindows() && Application.RenderWithVisualStyles;
		}

		/// <summary>
		/// Draws the window unthemed, in the classic style.
		/// </summary>
		public static void DisableWindowsXPTheme(IntPtr hWnd)
		{
			if (OSVersion.IsWindows())
				SetWindowTheme(hWnd, " ", " ");
		}

		public static IntPtr OpenThemeData(IntPtr hWnd, string classList)
		{
			return UxTheme.OpenThemeData(hWnd, classList);
		}

		public static int CloseThemeData(IntPtr hTheme)
		{
			return UxTheme.CloseThemeData(hTheme);
		}
		#endregion

		#region Common controls
		[DllImport("comctl32.dll", EntryPoint = "InitCommonControlsEx")]
		private static extern bool InitCommonControlsExNative(INITCOMMONCONTROLSEX icc);

		[DllImport("comctl32.dll")]
		public static extern bool ImageList_DrawEx(IntPtr himl, int i, IntPtr hdcDst, int x, int y, int dx, int dy, uint rgbBk, uint rgbFg, ImageListDrawFlags fStyle);

		/// <summary>
		/// Off Windows there are no common control classes to register.
		/// </summary>
		public static bool InitCommonControlsEx(INITCOMMONCONTROLSEX icc)
		{
			return !OSVersion.IsWindows() || InitCommonControlsExNative(icc);
		}

		/// <summary>
		/// The overlay image index in the bits an image list draw style keeps for it.
		/// </summary>
		public static int INDEXTOOVERLAYMASK(int index)
		{
			return index << 8;
		}
		#endregion

		#region Device contexts and GDI objects
		[DllImport("user32.dll", EntryPoint = "GetDC")]
		private static extern IntPtr GetDCNative(IntPtr hWnd);

		[DllImport("user32.dll", EntryPoint = "GetWindowDC")]
		private static extern IntPtr GetWindowDCNative(IntPtr hWnd);

		[DllImport("user32.dll", EntryPoint = "ReleaseDC")]
		private static extern int ReleaseDCNative(IntPtr hWnd, IntPtr hDC);

		[DllImport("gdi32.dll", EntryPoint = "CreateSolidBrush")]
		private static extern IntPtr CreateSolidBrushNative(int crColor);

		[DllImport("gdi32.dll", EntryPoint = "DeleteObject")]
		private static extern bool DeleteObjectNative(IntPtr hObject);

		[DllImport("user32.dll", EntryPoint = "FrameRect")]
		private static extern int FrameRectNative(IntPtr hDC, ref RECT lprc, IntPtr hbr);

		public static IntPtr GetDC(IntPtr hWnd)
		{
			return OSVersion.IsWindows() ? GetDCNative(hWnd) : GetManagedDC(hWnd);
		}

		/// <summary>
		/// Off Windows this draws on the window's client area, which is the whole window for
		/// controls that keep no non-client frame.
		/// </summary>
		public static IntPtr GetWindowDC(IntPtr hWnd)
		{
			return OSVersion.IsWindows() ? GetWindowDCNative(hWnd) : GetManagedDC(hWnd);
		}

		public static int ReleaseDC(IntPtr hWnd, IntPtr hDC)
		{
			if (OSVersion.IsWindows())
				return ReleaseDCNative(hWnd, hDC);

			Graphics g = (Graphics)managedDCs[hDC];
			if (g != null)
			{
				managedDCs.Remove(hDC);
				g.ReleaseHdc(hDC);
				g.Dispose();
			}
			return 1;
		}

		public static IntPtr CreateSolidBrush(int crColor)
		{
			if (OSVersion.IsWindows())
				return CreateSolidBrushNative(crColor);

			IntPtr brush = new IntPtr(++lastManagedBrush);
			managedBrushes[brush] = ColorTranslator.FromWin32(crColor);
			return brush;
		}

		public static bool DeleteObject(IntPtr hObject)
		{
			if (OSVersion.IsWindows())
				return DeleteObjectNative(hObject);

			managedBrushes.Remove(hObject);
			return true;
		}

		/// <summary>
		/// Draws a one pixel frame inside the rectangle.
		/// </summary>
		public static int FrameRect(IntPtr hDC, ref RECT lprc, IntPtr hbr)
		{
			if (OSVersion.IsWindows())
				return FrameRectNative(hDC, ref lprc, hbr);

			using (Graphics g = Graphics.FromHdc(hDC))
			using (Pen pen = new Pen((Color)managedBrushes[hbr]))
			{
				g.DrawRectangle(pen, lprc.left, lprc.top, lprc.right - lprc.left - 1, lprc.bottom - lprc.top - 1);
			}
			return 1;
		}

		private static IntPtr GetManagedDC(IntPtr hWnd)
		{
			Graphics g = Graphics.FromHwnd(hWnd);
			IntPtr hdc = g.GetHdc();
			managedDCs[hdc] = g;
			return hdc;
		}

		[DllImport("gdi32.dll")]
		public static extern IntPtr SelectObject(IntPtr hDC, IntPtr hObject);

		[DllImport("gdi32.dll")]
		public static extern IntPtr CreateRectRgn(int nLeftRect, int nTopRect, int nRightRect, int nBottomRect);

		[DllImport("gdi32.dll")]
		public static extern int SelectClipRgn(IntPtr hDC, IntPtr hRgn);

		[DllImport("gdi32.dll")]
		public static extern int SetTextColor(IntPtr hDC, int crColor);

		[DllImport("gdi32.dll")]
		public static extern int SetBkMode(IntPtr hDC, BackgroundMode iBkMode);
		#endregion

		#region Text and fonts
		public delegate int EnumFontFamProc(IntPtr lpelfe, IntPtr lpntme, int fontType, IntPtr lParam);

		[DllImport("user32.dll", CharSet = CharSet.Auto)]
		public static extern int DrawText(IntPtr hDC, string lpString, int nCount, ref RECT lpRect, DrawTextFormatFlags uFormat);

		[DllImport("gdi32.dll", CharSet = CharSet.Auto)]
		public static extern bool GetTextExtentPoint32(IntPtr hDC, string lpString, int cbString, ref SIZE lpSize);

		[DllImport("gdi32.dll", CharSet = CharSet.Auto)]
		public static extern bool GetCharABCWidths(IntPtr hDC, uint uFirstChar, uint uLastChar, ref ABC lpabc);

		[DllImport("gdi32.dll", EntryPoint = "EnumFontFamiliesExW")]
		private static extern int EnumFontFamiliesExNative(IntPtr hdc, ref LOGFONT lpLogfont, EnumFontFamProc lpEnumFontFamExProc, IntPtr lParam, int dwFlags);

		/// <summary>
		/// Off Windows each installed family is reported once, as a TrueType face, with the
		/// structures Windows hands the callback.
		/// </summary>
		public static int EnumFontFamiliesEx(IntPtr hdc, ref LOGFONT lpLogfont, EnumFontFamProc lpEnumFontFamExProc, IntPtr lParam, int dwFlags)
		{
			if (OSVersion.IsWindows())
				return EnumFontFamiliesExNative(hdc, ref lpLogfont, lpEnumFontFamExProc, lParam, dwFlags);

			int result = 1;
			IntPtr logFont = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(ENUMLOGFONTEX)));
			IntPtr metric = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(NEWTEXTMETRICEX)));
			try
			{
				Marshal.StructureToPtr(new NEWTEXTMETRICEX(), metric, false);
				using (System.Drawing.Text.InstalledFontCollection fonts = new System.Drawing.Text.InstalledFontCollection())
				{
					foreach (FontFamily family in fonts.Families)
					{
						ENUMLOGFONTEX font = new ENUMLOGFONTEX();
						font.elfLogFont.fFaceName = family.Name;
						font.elfFullName = family.Name;
						Marshal.StructureToPtr(font, logFont, false);
						result = lpEnumFontFamExProc(logFont, metric, TRUETYPE_FONTTYPE, lParam);
						if (result == 0)
							break;
					}
				}
			}
			finally
			{
				Marshal.FreeHGlobal(logFont);
				Marshal.FreeHGlobal(metric);
			}
			return result;
		}
		#endregion
	}
}
