/*
 * A label that paints normally and then draws a solid frame in its fore colour, BorderWidth pixels
 * wide, on all four sides of the client area.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A label framed by a border BorderWidth pixels wide, drawn in its fore colour.
	/// </summary>
	[ToolboxItem(true), Designer("SharpLibrary.Designers.BorderLabelDesigner")]
	public class BorderLabel : Label
	{
		private int borderWidth = 1;

		[Category("BorderLabel Properties"), DefaultValue(1), Localizable(true)]
		public int BorderWidth
		{
			get { return borderWidth; }
			set
			{
				// Negative values and the current value are ignored without a repaint; 0 is
				// accepted and turns the frame off.
				if (borderWidth != value && value >= 0)
				{
					borderWidth = value;
					Invalidate();
				}
			}
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			if (borderWidth > 0)
			{
				// Drawn after base painting, so the frame overlays any text near the edges.
				ControlPaint.DrawBorder(e.Graphics, ClientRectangle,
					ForeColor, borderWidth, ButtonBorderStyle.Solid, ForeColor, borderWidth, ButtonBorderStyle.Solid,
					ForeColor, borderWidth, ButtonBorderStyle.Solid, ForeColor, borderWidth, ButtonBorderStyle.Solid);
			}
		}

		internal void PassMsg(ref Message m)
		{
			WndProc(ref m);
		}
	}
}
