using System;
using System.Collections;
using System.Drawing;
using SharpLibrary.Win32;
using SharpLibrary.WinControls;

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
		/// The background of Visual Studio .NET menus: the window colour with a little of the
		/// control colour.
		/// </summary>
		public static Color VSNetBackgroundColor
		{
			get { return Blend(SystemColors.Window, SystemColors.Control, 80); }
		}

		/// <summary>
		/// The face of Visual Studio .NET tool windows and lists: the control colour lightened
		/// towards the window colour.
		/// </summary>
		public static Color VSNetControlColor
		{
			get { return Blend(SystemColors.Control, SystemColors.Window, 80); }
		}

		public static Color SystemColorsHighlight
		{
			get { return SystemColors.Highlight; }
		}

		/// <summary>
		/// The Office 2003 menu bar blue.
		/// </summary>
		public static Color Office2003MenuBarColor
		{
			get { return Color.FromArgb(158, 190, 245); }
		}

		/// <summary>
		/// The ends of the gradient of a splitter's gripper bar: those of an Office 2003 button.
		/// </summary>
		public static Color GripperBarGradientStartColor
		{
			get { return GetOffice2003ButtonGradientStartColor(DrawState.Normal); }
		}

		public static Color GripperBarGradientEndColor
		{
			get { return GetOffice2003ButtonGradientEndColor(DrawState.Normal); }
		}

		/// <summary>
		/// The Office 2003 button gradient starts light blue when normal, light orange when hot,
		/// dark orange when pressed, and in the control colour when disabled.
		/// </summary>
		public static Color GetOffice2003ButtonGradientStartColor(DrawState state)
		{
			switch (state)
			{
				case DrawState.Hot: return Color.FromArgb(255, 244, 204);
				case DrawState.Pressed: return Color.FromArgb(254, 145, 78);
				case DrawState.Disable: return SystemColors.Control;
				default: return Color.FromArgb(221, 236, 254);
			}
		}

		public static Color GetOffice2003ButtonGradientEndColor(DrawState state)
		{
			switch (state)
			{
				case DrawState.Hot: return Color.FromArgb(255, 208, 145);
				case DrawState.Pressed: return Color.FromArgb(255, 211, 142);
				case DrawState.Disable: return SystemColors.Control;
				default: return Color.FromArgb(129, 169, 226);
			}
		}

		/// <summary>
		/// The grey-blue frame of an Office 2003 button or box.
		/// </summary>
		public static Color GetOffice2003ButtonBorderColor()
		{
			return Color.FromArgb(127, 157, 185);
		}

		/// <summary>
		/// The caption of a group box: blue under the XP theme, else the control text colour.
		/// </summary>
		public static Color GetGroupBoxTextColor()
		{
			return WindowsAPI.IsWindowsXPThemeEnabled() ? Color.FromArgb(0, 70, 213) : SystemColors.ControlText;
		}

		/// <summary>
		/// The dark line that borders OneNote-style tabs: the system's dark control colour for
		/// OneNoteSystem, a dark blue-grey for the others.
		/// </summary>
		public static Color GetOneNoteDarkColor(TabsStyle tabsStyle)
		{
			return tabsStyle == TabsStyle.OneNoteSystem ? SystemColors.ControlDark : Color.FromArgb(103, 118, 142);
		}

		/// <summary>
		/// The fill of a OneNote-style tab and its page: each tab index takes the next pastel of
		/// the palette (bluer ones for OneNoteLuna); OneNoteSystem fills with the control colour.
		/// </summary>
		public static Color GetOneNoteFillColor(TabsStyle tabsStyle, int index)
		{
			if (tabsStyle == TabsStyle.OneNoteSystem)
				return SystemColors.Control;
			Color[] palette = tabsStyle == TabsStyle.OneNoteLuna ? OneNoteLunaColors : OneNoteColors;
			return palette[((index % palette.Length) + palette.Length) % palette.Length];
		}

		#region OneNote colours of a tab (TabControlEx)
		/// <summary>
		/// All the colours of the OneNote-style tab at the index: its fill with a lighter and a
		/// lightest shade, and the dark line with a darker shade.
		/// </summary>
		public static OneNoteColors GetOneNoteColors(TabsStyle tabsStyle, int index)
		{
			OneNoteColors colors = new OneNoteColors();
			colors.FillColor = GetOneNoteFillColor(tabsStyle, index);
			colors.LightColor = System.Windows.Forms.ControlPaint.Light(colors.FillColor);
			colors.LightLightColor = System.Windows.Forms.ControlPaint.LightLight(colors.FillColor);
			colors.DarkColor = GetOneNoteDarkColor(tabsStyle);
			colors.DarkDarkColor = System.Windows.Forms.ControlPaint.Dark(colors.DarkColor);
			return colors;
		}
		#endregion

		private static readonly Color[] OneNoteColors = new Color[] {
			Color.FromArgb(187, 206, 230), Color.FromArgb(255, 240, 170), Color.FromArgb(200, 226, 177),
			Color.FromArgb(248, 202, 200), Color.FromArgb(212, 196, 230), Color.FromArgb(252, 218, 174),
			Color.FromArgb(179, 224, 224), Color.FromArgb(230, 214, 186) };

		private static readonly Color[] OneNoteLunaColors = new Color[] {
			Color.FromArgb(203, 225, 252), Color.FromArgb(181, 205, 241), Color.FromArgb(221, 236, 254),
			Color.FromArgb(163, 194, 245), Color.FromArgb(213, 228, 242), Color.FromArgb(190, 213, 251) };

		/// <summary>
		/// The names of the known colours that are not system colours.
		/// </summary>
		public static string[] KnownColorNames
		{
			get
			{
				ArrayList names = new ArrayList();
				foreach (KnownColor known in Enum.GetValues(typeof(KnownColor)))
				{
					if (!Color.FromKnownColor(known).IsSystemColor)
						names.Add(known.ToString());
				}
				return (string[])names.ToArray(typeof(string));
			}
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
