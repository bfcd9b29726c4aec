// Stand-in for Infragistics.Win.Misc.UltraSplitter: a Windows Forms splitter that also collapses the
// control it sizes (a click without a drag, or Collapsed) and restores it to RestoreExtent.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
	public class UltraSplitter : Splitter
	{
		private bool collapsed;
		private Control target;
		private Point downAt;

		public event EventHandler CollapsedChanged;

		public UIElementButtonStyle ButtonStyle { get; set; }
		public int RestoreExtent { get; set; }
		public DefaultableBoolean UseHotTracking { get; set; }

		public bool Collapsed
		{
			get { return collapsed; }
			set
			{
				if (collapsed == value) return;
				if (value) target = Target();
				if (target != null)
				{
					bool across = Dock == DockStyle.Left || Dock == DockStyle.Right;
					if (value) RestoreExtent = across ? target.Width : target.Height;
					else if (RestoreExtent > 0)
					{
						if (across) target.Width = RestoreExtent;
						else target.Height = RestoreExtent;
					}
					target.Visible = !value;
				}
				collapsed = value;
				Invalidate();
				if (CollapsedChanged != null) CollapsedChanged(this, EventArgs.Empty);
			}
		}

		/// <summary>The control this splitter sizes: the next one docked to the same side.</summary>
		private Control Target()
		{
			if (Parent == null) return null;
			Control.ControlCollection all = Parent.Controls;
			for (int i = all.GetChildIndex(this) + 1; i < all.Count; i++)
				if (all[i].Dock == Dock && !(all[i] is Splitter)) return all[i];
			return null;
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			downAt = e.Location;
			if (!collapsed) base.OnMouseDown(e);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			if (!collapsed) base.OnMouseMove(e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			if (!collapsed) base.OnMouseUp(e);
			if (e.Button == MouseButtons.Left && Math.Abs(e.X - downAt.X) < 3 && Math.Abs(e.Y - downAt.Y) < 3)
				Collapsed = !collapsed;
		}

		/// <summary>An arrow in the middle points the way the next click moves the sized control's edge.</summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			bool across = Dock == DockStyle.Left || Dock == DockStyle.Right;
			bool outward = (Dock == DockStyle.Right || Dock == DockStyle.Bottom) != collapsed;
			int cx = Width / 2, cy = Height / 2, s = Math.Max(2, Math.Min(across ? Width : Height, 8) / 2 - 1);
			Point[] arrow = across
				? new[] { new Point(cx + (outward ? s : -s), cy), new Point(cx - (outward ? s : -s), cy - 2 * s), new Point(cx - (outward ? s : -s), cy + 2 * s) }
				: new[] { new Point(cx, cy + (outward ? s : -s)), new Point(cx - 2 * s, cy - (outward ? s : -s)), new Point(cx + 2 * s, cy - (outward ? s : -s)) };
			e.Graphics.FillPolygon(SystemBrushes.ControlDarkDark, arrow);
		}
	}
}
