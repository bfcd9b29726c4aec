using System.ComponentModel;
using System.Drawing;
using SharpLibrary.Designers;

namespace SharpLibrary.General
{
	/// <summary>
	/// The colours of a OneNote-style tab: the fill of the tab and its page, two lighter shades,
	/// the dark line round the tabs and a darker shade of it.
	/// </summary>
	[TypeConverter(typeof(OneNoteColorsConverter))]
	public class OneNoteColors
	{
		private Color fillColor;
		private Color lightColor;
		private Color lightLightColor;
		private Color darkColor;
		private Color darkDarkColor;

		public Color FillColor
		{
			get { return fillColor; }
			set { fillColor = value; }
		}

		public Color LightColor
		{
			get { return lightColor; }
			set { lightColor = value; }
		}

		public Color LightLightColor
		{
			get { return lightLightColor; }
			set { lightLightColor = value; }
		}

		public Color DarkColor
		{
			get { return darkColor; }
			set { darkColor = value; }
		}

		public Color DarkDarkColor
		{
			get { return darkDarkColor; }
			set { darkDarkColor = value; }
		}
	}
}
