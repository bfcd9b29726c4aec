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
		private const int SPNP_UP = 1;
		private const int SPNP_DOWN = 2;
		private const int SP_GRIPPER = 3;
		private const int TABP_BODY = 10;
		private const int TKP_THUMB = 3;
		private const int TKP_THUMBVERT = 6;
		private const int TUS_DISABLED = 5;

		private UxTheme()
		{
		}

		[DllImport("uxtheme.dll", EntryPoint = "OpenThemeData", CharSet = CharSet.Unicode)]
		private static extern IntPtr OpenThemeDataNative(IntPtr hWnd, string pszClassList);

		[DllImport("uxtheme.dll", EntryPoint = "CloseThemeData")]
		private static extern int CloseThemeDataNative(IntPtr hTheme);

		[DllImport("uxtheme.dll")]
		private static extern int DrawThemeBackground(IntPtr hTheme, IntPtr hDC, int iPartId, int iStateId, ref RECT pRect, IntPtr pClipRect);

		public static IntPtr OpenThemeData(IntPtr hWnd, string classList)
		{
			return WindowsAPI.IsWindowsXPThemeEnabled() ? OpenThemeDataNative(hWnd, classList) : IntPtr.Zero;
		}

		/// <summary>
		/// A theme opens only where themes are on, so there is none to close elsewhere.
		/// </summary>
		public static int CloseThemeData(IntPtr hTheme)
		{
			return hTheme != IntPtr.Zero ? CloseThemeDataNative(hTheme) : 0;
		}

		/// <summary>
		/// The classic (unthemed) look is on: always so where there are no themes.
		/// </summary>
		public static bool IsClassicVisualStyle()
		{
			return !WindowsAPI.IsWindowsXPThemeEnabled();
		}

		/// <summary>
		/// A check box or radio button; DrawState counts on past Disable through the checked
		/// (4-7) and mixed (8-11) states, as the theme's states do.
		/// </summary>
		public static void DrawThemedButton(IntPtr hTheme, ButtonType buttonType, Graphics g, Rectangle bounds, DrawState drawState)
		{
			DrawThemePart(hTheme, g, bounds, (int)buttonType, (int)drawState + 1);
		}

		public static void DrawThemedSpinArrow(IntPtr hTheme, SpinType spinType, Graphics g, Rectangle bounds, DrawState drawState)
		{
			DrawThemePart(hTheme, g, bounds, spinType == SpinType.Up ? SPNP_UP : SPNP_DOWN, (int)drawState + 1);
		}

		public static void DrawThemedStatusBarGripper(IntPtr hTheme, Graphics g, Rectangle bounds)
		{
			DrawThemePart(hTheme, g, bounds, SP_GRIPPER, 0);
		}

		public static void DrawThemedTabPageBackground(IntPtr hTheme, Graphics g, Rectangle bounds)
		{
			DrawThemePart(hTheme, g, bounds, TABP_BODY, 0);
		}

		/// <summary>
		/// The thumb of a track bar; its theme states are normal, hot, pressed, focused and
		/// disabled.
		/// </summary>
		public static void DrawTrackBackThumb(IntPtr hTheme, Graphics g, Rectangle bounds, Orientation orientation, DrawState drawState)
		{
			int state = drawState == DrawState.Disable ? TUS_DISABLED : (int)drawState + 1;
			DrawThemePart(hTheme, g, bounds, orientation == Orientation.Horizontal ? TKP_THUMB : TKP_THUMBVERT, state);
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
