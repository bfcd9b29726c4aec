using System.Drawing;

namespace SharpLibrary.General
{
	/// <summary>
	/// Colours of the Visual Studio .NET and Office 2003 looks, taken from the system colours.
	/// </summary>
	public class ColorUtil
	{
		private ColorUtil()
		{
		}

		/// <summary>
		/// The selection: the highlight colour laid at 30% over the window colour.
		/// </summary>
		public static Color VSNetSelectionColor
		{
			get { return Blend(SystemColors.Highlight, SystemColors.Window, 30); }
		}

		/// <summary>
		/// A pressed item: the highlight colour laid at 50% over the selection colour.
		/// </summary>
		public static Color VSNetPressedColor
		{
			get { return Blend(SystemColors.Highlight, VSNetSelectionColor, 50); }
		}

		/// <summary>
		/// The dark blue of the Office 2003 grippers and hot borders.
		/// </summary>
		public static Color Office2003DarkGripper
		{
			get { return Color.FromArgb(39, 65, 118); }
		}

		/// <summary>
		/// The colour as a Win32 COLORREF (0x00BBGGRR).
		/// </summary>
		public static int GetCOLORREF(Color color)
		{
			return ColorTranslator.ToWin32(color);
		}

		private static Color Blend(Color front, Color back, int percent)
		{
			return Color.FromArgb(
				(front.R * percent + back.R * (100 - percent)) / 100,
				(front.G * percent + back.G * (100 - percent)) / 100,
				(front.B * percent + back.B * (100 - percent)) / 100);
		}
	}
}
