using System;
using System.Collections;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace SharpLibrary.Win32
{
	/// <summary>
	/// The Windows calls of the library. On other systems (Mono) these DLLs do not exist: the
	/// members a control's job passes through give their result from managed code there.
	/// </summary>
	public class WindowsAPI
	{
		#region Constants
		public const int WM_PAINT = 0x000F;
		public const int WM_NCCALCSIZE = 0x0083;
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

		/// <summary>
		/// Off Windows no child window carries a dialog item id, so none is found.
		/// </summary>
		public static IntPtr GetDlgItem(IntPtr hDlg, int nIDDlgItem)
		{
			return OSVersion.IsWindows() ? GetDlgItemNative(hDlg, nIDDlgItem) : IntPtr.Zero;
		}

		[DllImport("user32.dll")]
		public static extern IntPtr SetFocus(IntPtr hWnd);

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
		#endregion

		#region Hooks
		public delegate IntPtr HookProc(int code, IntPtr wparam, IntPtr lparam);

		[DllImport("user32.dll")]
		public static extern IntPtr SetWindowsHookEx(WindowsHookCodes hookid, HookProc pfnhook, IntPtr hinst, int threadid);

		[DllImport("user32.dll")]
		public static extern bool UnhookWindowsHookEx(IntPtr hhook);

		[DllImport("user32.dll")]
		public static extern IntPtr CallNextHookEx(IntPtr hhook, int code, IntPtr wparam, IntPtr lparam);

		[DllImport("kernel32.dll")]
		public static extern int GetCurrentThreadId();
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

		#region Text
		[DllImport("user32.dll", CharSet = CharSet.Auto)]
		public static extern int DrawText(IntPtr hDC, string lpString, int nCount, ref RECT lpRect, DrawTextFormatFlags uFormat);

		[DllImport("gdi32.dll", CharSet = CharSet.Auto)]
		public static extern bool GetTextExtentPoint32(IntPtr hDC, string lpString, int cbString, ref SIZE lpSize);

		[DllImport("gdi32.dll", CharSet = CharSet.Auto)]
		public static extern bool GetCharABCWidths(IntPtr hDC, uint uFirstChar, uint uLastChar, ref ABC lpabc);
		#endregion
	}
}
