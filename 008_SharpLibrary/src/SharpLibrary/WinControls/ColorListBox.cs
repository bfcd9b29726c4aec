using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using SharpLibrary.Designers;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A ListBoxEx of colour names, each drawn with a swatch of its colour.
	/// </summary>
	[ToolboxItem(true), Designer(typeof(ColorListBoxDesigner))]
	public class ColorListBox : ListBoxEx
	{
		/// <summary>
		/// The names of the colours listed.
		/// </summary>
		[Editor(typeof(ColorListBoxEditor), typeof(UITypeEditor)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new ListBox.ObjectCollection Items
		{
			get { return base.Items; }
		}

		protected override void DrawListBoxItem(DrawItemEventArgs e)
		{
			if (e.Index < 0 || e.Index >= Items.Count)
				return;
			bool selected = (e.State & DrawItemState.Selected) != 0;
			using (Brush brush = new SolidBrush(selected ? (ContainsFocus ? SelectedItemBackColor : SelectedItemUnfocusBackColor) : BackColor))
				e.Graphics.FillRectangle(brush, e.Bounds);
			Rectangle bounds = Rectangle.FromLTRB(e.Bounds.Left + TextLeftMargin, e.Bounds.Top + TextTopMargin, e.Bounds.Right, e.Bounds.Bottom - TextBottomMargin);
			DrawColorName(e.Graphics, bounds, GetItemString(e.Index), Font, Enabled ? (selected ? SelectedItemForeColor : ForeColor) : SystemColors.GrayText);
		}

		/// <summary>
		/// A swatch of the named colour at the left of bounds, then the name.
		/// </summary>
		internal static void DrawColorName(Graphics g, Rectangle bounds, string name, Font font, Color textColor)
		{
			Rectangle swatch = new Rectangle(bounds.Left + 1, bounds.Top + 1, 20, bounds.Height - 3);
			using (Brush brush = new SolidBrush(Color.FromName(name)))
				g.FillRectangle(brush, swatch);
			using (Pen pen = new Pen(textColor))
				g.DrawRectangle(pen, swatch);
			Rectangle textRect = Rectangle.FromLTRB(swatch.Right + 4, bounds.Top, bounds.Right, bounds.Bottom);
			TextRenderer.DrawText(g, name, font, textRect, textColor,
				TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
		}
	}
}
