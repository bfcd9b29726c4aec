// Stand-in for Infragistics.Win.Appearance and the enums that the designer code sets on it
// (the Infragistics controls are not served by any registry). Only the members the project calls.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Infragistics.Win
{
	public enum GradientAlignment { Default, Element, Container, Client, Form }
	public enum GradientStyle { Default, None, Vertical, Horizontal }
	public enum HAlign { Default, Left, Center, Right }
	public enum VAlign { Default, Top, Middle, Bottom }
	/// <summary>Values the stand-in does not name (modCommon.StyleButtons casts raw numbers) draw as a standard button.</summary>
	public enum UIElementButtonStyle { Default, Button, Button3D, Borderless, FlatBorderless, Office2007Button, BorderlessButton }
	public enum UIElementBorderStyle { Default, None, Solid, Rounded4 }
	public enum DefaultableBoolean { Default, True, False }
	public enum EditCheckStyle { Default, CheckBox, RadioButton, Button, Switch }
	public enum ButtonAlignment { Default, Left, Right }
	public enum AutoCompleteMode { Default, None, Suggest, Append, SuggestAppend }
	public enum ToolTipImage { Default, None }

	/// <summary>The font of an appearance; an empty Name keeps the owner's font.</summary>
	public class FontData
	{
		public string Name { get; set; }
	}

	/// <summary>Colours, image, cursor and alignment of a control; owners redraw when it changes.</summary>
	public class Appearance
	{
		private Color backColor = Color.Empty, backColor2 = Color.Empty, borderColor = Color.Empty, foreColor = Color.Empty;
		private GradientStyle backGradientStyle;
		private object image;
		private HAlign imageHAlign;
		private VAlign imageVAlign;
		private string textHAlign, textVAlign;

		public event EventHandler Changed;

		public Color BackColor { get { return backColor; } set { Set(ref backColor, value); } }
		public Color BackColor2 { get { return backColor2; } set { Set(ref backColor2, value); } }
		public GradientAlignment BackGradientAlignment { get; set; }
		public GradientStyle BackGradientStyle { get { return backGradientStyle; } set { Set(ref backGradientStyle, value); } }
		public Color BorderColor { get { return borderColor; } set { Set(ref borderColor, value); } }
		public Color ForeColor { get { return foreColor; } set { Set(ref foreColor, value); } }
		public Cursor Cursor { get; set; }
		public FontData FontData { get; } = new FontData();
		public HAlign ImageHAlign { get { return imageHAlign; } set { Set(ref imageHAlign, value); } }
		public VAlign ImageVAlign { get { return imageVAlign; } set { Set(ref imageVAlign, value); } }
		public string TextHAlignAsString { get { return textHAlign; } set { Set(ref textHAlign, value); } }
		public string TextVAlignAsString { get { return textVAlign; } set { Set(ref textVAlign, value); } }

		/// <summary>An Image, or the key of an image in the owner's image list.</summary>
		public object Image { get { return image; } set { Set(ref image, value); } }

		private void Set<T>(ref T field, T value)
		{
			field = value;
			if (Changed != null) Changed(this, EventArgs.Empty);
		}

		/// <summary>Alignment of the text; a direction that is not set keeps the fallback's.</summary>
		internal ContentAlignment TextAlign(ContentAlignment fallback)
		{
			int bit = Log2((int)fallback);
			return Align(Column(textHAlign, "Left", "Center", "Right", bit % 4), Column(textVAlign, "Top", "Middle", "Bottom", bit / 4));
		}

		/// <summary>Alignment of the image; a direction that is not set keeps the fallback's.</summary>
		internal ContentAlignment ImageAlign(ContentAlignment fallback)
		{
			int bit = Log2((int)fallback);
			return Align(imageHAlign == HAlign.Default ? bit % 4 : (int)imageHAlign - 1, imageVAlign == VAlign.Default ? bit / 4 : (int)imageVAlign - 1);
		}

		internal static int Log2(int value)
		{
			int bit = 0;
			while (value > 1) { value >>= 1; bit++; }
			return bit;
		}

		private static int Column(string value, string first, string middle, string last, int fallback)
		{
			if (string.Equals(value, first, StringComparison.OrdinalIgnoreCase)) return 0;
			if (string.Equals(value, middle, StringComparison.OrdinalIgnoreCase)) return 1;
			if (string.Equals(value, last, StringComparison.OrdinalIgnoreCase)) return 2;
			return fallback;
		}

		private static ContentAlignment Align(int column, int row)
		{
			return (ContentAlignment)(1 << (row * 4 + column));
		}

		/// <summary>Fills the rectangle with BackColor, shaded to BackColor2 in a vertical or horizontal BackGradientStyle.</summary>
		internal void FillBack(Graphics g, Rectangle r, Color fallback)
		{
			if (r.Width <= 0 || r.Height <= 0) return;
			Color from = backColor.IsEmpty ? fallback : backColor;
			if (backColor2.IsEmpty || (backGradientStyle != GradientStyle.Vertical && backGradientStyle != GradientStyle.Horizontal))
			{
				using (Brush b = new SolidBrush(from)) g.FillRectangle(b, r);
				return;
			}
			LinearGradientMode mode = backGradientStyle == GradientStyle.Horizontal ? LinearGradientMode.Horizontal : LinearGradientMode.Vertical;
			using (Brush b = new LinearGradientBrush(r, from, backColor2, mode)) g.FillRectangle(b, r);
		}

		/// <summary>Text drawing flags for an alignment, wrapping words.</summary>
		internal static TextFormatFlags TextFlags(ContentAlignment align)
		{
			TextFormatFlags flags = TextFormatFlags.WordBreak | TextFormatFlags.EndEllipsis;
			int a = (int)align;
			if ((a & 0x111) == 0) flags |= (a & 0x222) != 0 ? TextFormatFlags.HorizontalCenter : TextFormatFlags.Right;
			if ((a & 0x7) == 0) flags |= (a & 0x70) != 0 ? TextFormatFlags.VerticalCenter : TextFormatFlags.Bottom;
			return flags;
		}

		internal static bool IsTrue(DefaultableBoolean value) { return value == DefaultableBoolean.True; }

		/// <summary>Borderless styles draw flat, with a border only in the given colour; other styles draw as a standard button.</summary>
		internal static void ApplyButtonStyle(ButtonBase button, UIElementButtonStyle style, Color border)
		{
			bool borderless = style == UIElementButtonStyle.Borderless || style == UIElementButtonStyle.FlatBorderless
				|| style == UIElementButtonStyle.BorderlessButton;
			button.FlatStyle = borderless || style == UIElementButtonStyle.Office2007Button ? FlatStyle.Flat : FlatStyle.Standard;
			button.FlatAppearance.BorderSize = borderless && border.IsEmpty ? 0 : 1;
			button.FlatAppearance.BorderColor = border.A == 255 ? border : Color.Empty;
		}
	}
}
