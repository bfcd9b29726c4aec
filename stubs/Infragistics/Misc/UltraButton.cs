// Stand-in for Infragistics.Win.Misc.UltraButton: a Windows Forms button that shows its
// Appearance image, and the PressedAppearance image while the mouse holds it down.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
	public class UltraButton : Button
	{
		private Appearance appearance, pressedAppearance;
		private ImageList imageList;
		private UIElementButtonStyle buttonStyle;
		private bool pressed;
		private bool showFocusRect = true;

		public UltraButton()
		{
			Appearance = new Appearance();
			PressedAppearance = new Appearance();
		}

		public bool AcceptsFocus { get; set; }
		public Size ImageSize { get; set; }
		public bool ShowOutline { get; set; }
		public DefaultableBoolean UseFlatMode { get; set; }
		public DefaultableBoolean UseHotTracking { get; set; }
		public DefaultableBoolean UseOsThemes { get; set; }

		public bool ShowFocusRect
		{
			get { return showFocusRect; }
			set { showFocusRect = value; Invalidate(); }
		}

		protected override bool ShowFocusCues { get { return showFocusRect && base.ShowFocusCues; } }

		public UIElementButtonStyle ButtonStyle
		{
			get { return buttonStyle; }
			set { buttonStyle = value; ShowImage(); }
		}

		public Appearance Appearance
		{
			get { return appearance; }
			set { appearance = Watch(appearance, value); }
		}

		public Appearance PressedAppearance
		{
			get { return pressedAppearance; }
			set { pressedAppearance = Watch(pressedAppearance, value); }
		}

		private Appearance Watch(Appearance old, Appearance value)
		{
			if (old != null) old.Changed -= AppearanceChanged;
			if (value != null) value.Changed += AppearanceChanged;
			ShowImage();
			return value;
		}

		private void AppearanceChanged(object sender, EventArgs e) { ShowImage(); }

		/// <summary>Shows the image, colours, alignment and button style of the current appearance.</summary>
		private void ShowImage()
		{
			Image shown = pressed ? ImageOf(pressedAppearance) ?? ImageOf(appearance) : ImageOf(appearance);
			if (!ReferenceEquals(base.Image, shown)) base.Image = shown;
			if (appearance == null) return;
			if (!appearance.BackColor.IsEmpty) BackColor = appearance.BackColor;
			if (!appearance.ForeColor.IsEmpty) ForeColor = appearance.ForeColor;
			ImageAlign = appearance.ImageAlign(ImageAlign);
			TextAlign = appearance.TextAlign(TextAlign);
			Appearance.ApplyButtonStyle(this, buttonStyle, appearance.BorderColor);
		}

		/// <summary>The appearance's image: an Image, or a key of ImageList matched without regard to case.</summary>
		private Image ImageOf(Appearance a)
		{
			if (a == null || a.Image == null) return null;
			Image img = a.Image as Image;
			if (img != null) return img;
			string key = a.Image.ToString();
			if (ImageList == null) return null;
			for (int i = 0; i < ImageList.Images.Count; i++)
				if (string.Equals(ImageList.Images.Keys[i], key, StringComparison.OrdinalIgnoreCase))
					return ImageList.Images[i];
			return null;
		}

		/// <summary>Kept apart from ButtonBase.ImageList, which a shown Image clears.</summary>
		public new ImageList ImageList
		{
			get { return imageList; }
			set { imageList = value; ShowImage(); }
		}

		protected override void OnMouseDown(MouseEventArgs mevent)
		{
			pressed = true;
			ShowImage();
			base.OnMouseDown(mevent);
		}

		protected override void OnMouseUp(MouseEventArgs mevent)
		{
			pressed = false;
			ShowImage();
			base.OnMouseUp(mevent);
		}
	}
}
