// Stand-in for Infragistics.Win.Misc.UltraExpandableGroupBox and its UltraExpandableGroupBoxPanel:
// a panel with a header; a click on the header collapses it to the header or expands it to ExpandedSize.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
	public enum GroupBoxExpansionIndicator { Default, None, Animate }
	public enum GroupBoxHeaderClickAction { Default, None, ToggleExpansion }
	public enum GroupBoxViewStyle { Default, Office2003, Office2007Zune }

	/// <summary>The content area of an UltraExpandableGroupBox; it fills the box below the header.</summary>
	public class UltraExpandableGroupBoxPanel : Panel
	{
	}

	public class UltraExpandableGroupBox : Panel, ISupportInitialize
	{
		private Appearance appearance, headerAppearance;
		private bool expanded = true;

		public UltraExpandableGroupBox()
		{
			SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
			Appearance = new Appearance();
			HeaderAppearance = new Appearance();
			SetHeaderPadding();
		}

		public Size ExpandedSize { get; set; }
		public GroupBoxExpansionIndicator ExpansionIndicator { get; set; }
		public GroupBoxHeaderClickAction HeaderClickAction { get; set; }
		public bool ShowFocus { get; set; }
		public bool UseAppStyling { get; set; }
		public DefaultableBoolean UseOsThemes { get; set; }
		public GroupBoxViewStyle ViewStyle { get; set; }

		public Appearance Appearance
		{
			get { return appearance; }
			set { appearance = Watch(appearance, value); }
		}

		public Appearance HeaderAppearance
		{
			get { return headerAppearance; }
			set { headerAppearance = Watch(headerAppearance, value); SetHeaderPadding(); }
		}

		protected override void OnTextChanged(EventArgs e)
		{
			Invalidate();
			base.OnTextChanged(e);
		}

		private Appearance Watch(Appearance old, Appearance value)
		{
			if (old != null) old.Changed -= AppearanceChanged;
			if (value != null) value.Changed += AppearanceChanged;
			Invalidate();
			return value;
		}

		private void AppearanceChanged(object sender, EventArgs e) { Invalidate(); }

		private Font HeaderFont
		{
			get
			{
				string name = headerAppearance == null ? null : headerAppearance.FontData.Name;
				return string.IsNullOrEmpty(name) || name == Font.Name ? Font : new Font(name, Font.Size, Font.Style);
			}
		}

		private int HeaderHeight { get { return Font.Height + 8; } }

		private void SetHeaderPadding() { Padding = new Padding(1, HeaderHeight, 1, 1); }

		protected override void OnFontChanged(EventArgs e)
		{
			SetHeaderPadding();
			base.OnFontChanged(e);
		}

		protected override void OnControlAdded(ControlEventArgs e)
		{
			if (e.Control is UltraExpandableGroupBoxPanel) e.Control.Dock = DockStyle.Fill;
			base.OnControlAdded(e);
		}

		protected override void OnMouseClick(MouseEventArgs e)
		{
			if (e.Y < HeaderHeight && HeaderClickAction != GroupBoxHeaderClickAction.None) Toggle();
			base.OnMouseClick(e);
		}

		/// <summary>Collapsed, the box shrinks to its header and hides its content; expanded, it takes ExpandedSize again.</summary>
		private void Toggle()
		{
			expanded = !expanded;
			if (!expanded) ExpandedSize = Size;
			foreach (Control c in Controls) c.Visible = expanded;
			Size = expanded ? ExpandedSize : new Size(Width, HeaderHeight + 1);
			Invalidate();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			Rectangle header = new Rectangle(0, 0, Width, HeaderHeight);
			appearance.FillBack(g, new Rectangle(0, HeaderHeight, Width, Height - HeaderHeight), BackColor);
			headerAppearance.FillBack(g, header, SystemColors.ActiveCaption);
			Color fore = headerAppearance.ForeColor.IsEmpty ? SystemColors.ActiveCaptionText : headerAppearance.ForeColor;
			Font font = HeaderFont;
			TextRenderer.DrawText(g, Text, font, new Rectangle(6, 0, Width - 24, HeaderHeight), fore,
				TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
			if (!ReferenceEquals(font, Font)) font.Dispose();
			if (ExpansionIndicator != GroupBoxExpansionIndicator.None)
			{
				int x = Width - 14, y = HeaderHeight / 2;
				Point[] arrow = expanded
					? new[] { new Point(x - 4, y + 2), new Point(x + 4, y + 2), new Point(x, y - 2) }
					: new[] { new Point(x - 4, y - 2), new Point(x + 4, y - 2), new Point(x, y + 2) };
				using (Brush b = new SolidBrush(fore)) g.FillPolygon(b, arrow);
			}
			using (Pen pen = new Pen(appearance.BorderColor.IsEmpty ? SystemColors.ControlDark : appearance.BorderColor))
				g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
			base.OnPaint(e);
		}

		void ISupportInitialize.BeginInit() { }
		void ISupportInitialize.EndInit() { }
	}
}
