// Stand-in for Infragistics.Win.Appearance and the enums that the designer code sets on it
// (the Infragistics controls are not served by any registry). Only the members the project calls.
using System;
using System.Drawing;

namespace Infragistics.Win
{
	public enum GradientAlignment { Default, Element, Container, Client, Form }
	public enum GradientStyle { Default, None, Vertical, Horizontal }
	public enum HAlign { Default, Left, Center, Right }
	public enum VAlign { Default, Top, Middle, Bottom }
	public enum UIElementButtonStyle { Default, Button, Button3D, Borderless, FlatBorderless }

	/// <summary>Colours and image of a control; owners redraw when it changes.</summary>
	public class Appearance
	{
		private Color backColor = Color.Empty, backColor2 = Color.Empty;
		private object image;

		public event EventHandler Changed;

		public Color BackColor { get { return backColor; } set { backColor = value; OnChanged(); } }
		public Color BackColor2 { get { return backColor2; } set { backColor2 = value; OnChanged(); } }
		public GradientAlignment BackGradientAlignment { get; set; }
		public GradientStyle BackGradientStyle { get; set; }
		public HAlign ImageHAlign { get; set; }
		public VAlign ImageVAlign { get; set; }

		/// <summary>An Image, or the key of an image in the owner's image list.</summary>
		public object Image { get { return image; } set { image = value; OnChanged(); } }

		private void OnChanged()
		{
			if (Changed != null) Changed(this, EventArgs.Empty);
		}
	}
}
