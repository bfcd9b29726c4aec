using System;
using System.Drawing;
using System.Runtime.InteropServices;
using SharpLibrary.General;
using SharpLibrary.WinControls;

namespace SharpLibrary.Win32
{
	/// <summary>
	/// Draws parts of the Windows XP themes. Other systems have no themes: no theme opens there,
	/// so the controls take their unthemed paths.
	/// </summary>
	public class UxTheme
	{
		private const int CP_DROPDOWNBUTTON = 1;

		private UxTheme()
		{
		}

		[DllImport("uxtheme.dll", EntryPoint = "OpenThemeData", CharSet = CharSet.Unicode)]
		private static extern IntPtr OpenThemeDataNative(IntPtr hWnd, string pszClassList);

		[DllImport("uxtheme.dll")]
		public static extern int CloseThemeData(IntPtr hTheme);

		[DllImport("uxtheme.dll")]
		private static extern int DrawThemeBackground(IntPtr hTheme, IntPtr hDC, int iPartId, int iStateId, ref RECT pRect, IntPtr pClipRect);

		public static IntPtr OpenThemeData(IntPtr hWnd, string classList)
		{
			return WindowsAPI.IsWindowsXPThemeEnabled() ? OpenThemeDataNative(hWnd, classList) : IntPtr.Zero;
		}

		/// <summary>
		/// The drop-down button of a combo box; its states follow DrawState (normal, hot, pressed,
		/// disabled).
		/// </summary>
		public static void DrawThemedComboBoxArrow(IntPtr hTheme, Graphics g, Rectangle bounds, DrawState drawState)
		{
			DrawThemePart(hTheme, g, bounds, CP_DROPDOWNBUTTON, (int)drawState + 1);
		}

		private static void DrawThemePart(IntPtr hTheme, Graphics g, Rectangle bounds, int part, int state)
		{
			RECT rect = ConversionUtil.RECTFromRectangle(bounds);
			IntPtr hdc = g.GetHdc();
			DrawThemeBackground(hTheme, hdc, part, state, ref rect, IntPtr.Zero);
			g.ReleaseHdc(hdc);
		}
	}
}
