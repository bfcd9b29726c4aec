// Stand-in for Infragistics.Win.UltraWinEditors.UltraCheckEditor: a Windows Forms check box drawn as
// a check box, a radio button or a toggle button (Style), taking CheckedAppearance while checked.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
	public class UltraCheckEditor : CheckBox, ISupportInitialize
	{
		private Appearance appearance, checkedAppearance;
		private UIElementButtonStyle buttonStyle;
		private EditCheckStyle style;
		private Color backColor = Color.Empty;

		public UltraCheckEditor()
		{
			Appearance = new Appearance();
			CheckedAppearance = new Appearance();
		}

		public Color BackColorInternal { get; set; }
		public bool UseAppStyling { get; set; }
		public DefaultableBoolean UseOsThemes { get; set; }

		public new Appearance Appearance
		{
			get { return appearance; }
			set { appearance = Watch(appearance, value); }
		}

		public Appearance CheckedAppearance
		{
			get { return checkedAppearance; }
			set { checkedAppearance = Watch(checkedAppearance, value); }
		}

		public UIElementButtonStyle ButtonStyle
		{
			get { return buttonStyle; }
			set { buttonStyle = value; Restyle(); }
		}

		/// <summary>Button and Switch draw as a toggle button, the others as a check box (RadioButton with a round mark).</summary>
		public EditCheckStyle Style
		{
			get { return style; }
			set { style = value; Restyle(); }
		}

		/// <summary>The colour shown while no CheckedAppearance colour applies.</summary>
		public override Color BackColor
		{
			get { return base.BackColor; }
			set { backColor = value; Restyle(); }
		}

		private Appearance Watch(Appearance old, Appearance value)
		{
			if (old != null) old.Changed -= AppearanceChanged;
			if (value != null) value.Changed += AppearanceChanged;
			Restyle();
			return value;
		}

		private void AppearanceChanged(object sender, EventArgs e) { Restyle(); }

		protected override void OnCheckedChanged(EventArgs e)
		{
			Restyle();
			base.OnCheckedChanged(e);
		}

		private void Restyle()
		{
			if (appearance == null || checkedAppearance == null) return;
			bool on = Checked;
			base.Appearance = style == EditCheckStyle.Button || style == EditCheckStyle.Switch
				? System.Windows.Forms.Appearance.Button : System.Windows.Forms.Appearance.Normal;
			Color back = on && !checkedAppearance.BackColor.IsEmpty ? checkedAppearance.BackColor
				: !appearance.BackColor.IsEmpty ? appearance.BackColor : backColor;
			base.BackColor = back;
			if (back.A == 255) FlatAppearance.CheckedBackColor = back;
			Color fore = on && !checkedAppearance.ForeColor.IsEmpty ? checkedAppearance.ForeColor : appearance.ForeColor;
			if (!fore.IsEmpty) ForeColor = fore;
			Image img = (on ? checkedAppearance.Image as Image : null) ?? appearance.Image as Image;
			if (!ReferenceEquals(Image, img)) Image = img;
			ImageAlign = appearance.ImageAlign(ImageAlign);
			TextAlign = appearance.TextAlign(TextAlign);
			Infragistics.Win.Appearance.ApplyButtonStyle(this, buttonStyle,
				on && !checkedAppearance.BorderColor.IsEmpty ? checkedAppearance.BorderColor : appearance.BorderColor);
			Invalidate();
		}

		protected override void OnPaint(PaintEventArgs pevent)
		{
			if (style == EditCheckStyle.RadioButton) PaintRadioButton(pevent);
			else if (base.Appearance == System.Windows.Forms.Appearance.Button) PaintButton(pevent);
			else base.OnPaint(pevent);
		}

		/// <summary>A toggle button: the appearance's colours, its border or a 3D edge, then image and aligned text.</summary>
		private void PaintButton(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			Rectangle r = ClientRectangle;
			bool on = Checked;
			(on && !checkedAppearance.BackColor.IsEmpty ? checkedAppearance : appearance).FillBack(g, r, BackColor);
			if (FlatStyle != FlatStyle.Flat)
				ControlPaint.DrawBorder3D(g, r, on ? Border3DStyle.Sunken : Border3DStyle.Raised);
			else if (FlatAppearance.BorderSize > 0)
				using (Pen pen = new Pen(FlatAppearance.BorderColor.IsEmpty ? SystemColors.ControlDark : FlatAppearance.BorderColor))
					g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
			if (Image != null)
			{
				int bit = Infragistics.Win.Appearance.Log2((int)ImageAlign);
				g.DrawImage(Image, r.Left + (bit % 4) * (r.Width - Image.Width) / 2, r.Top + (bit / 4) * (r.Height - Image.Height) / 2, Image.Width, Image.Height);
			}
			TextRenderer.DrawText(g, Text, Font, Rectangle.Inflate(r, -3, -3), Enabled ? ForeColor : SystemColors.GrayText,
				Infragistics.Win.Appearance.TextFlags(TextAlign));
		}

		private void PaintRadioButton(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			OnPaintBackground(e);
			int size = 13, y = (Height - size) / 2;
			ControlPaint.DrawRadioButton(g, 1, y, size, size,
				(Checked ? ButtonState.Checked : ButtonState.Normal) | (FlatStyle == FlatStyle.Flat ? ButtonState.Flat : ButtonState.Normal));
			Rectangle text = new Rectangle(size + 4, 0, Width - size - 4, Height);
			TextRenderer.DrawText(g, Text, Font, text, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
		}

		void ISupportInitialize.BeginInit() { }
		void ISupportInitialize.EndInit() { }
	}
}
