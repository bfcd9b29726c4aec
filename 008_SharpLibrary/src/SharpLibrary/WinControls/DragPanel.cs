using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A panel of a DragPanelLayout that the user moves by dragging it, resizes by dragging its
	/// bottom right corner, and expands or contracts by double-clicking it. It tells its layout
	/// while it moves, when it is let go and when it is double-clicked; pindex and cindex are its
	/// place in the layout (slot in its column, column).
	/// </summary>
	[ToolboxItem(true)]
	public class DragPanel : Panel
	{
		public delegate void DragPanelMouseEventHandler(DragPanel panel);

		private const int GRIP_SIZE = 10;

		[Category("DragPanel Events"), Description("Raised while the panel is dragged or resized")]
		public event DragPanelMouseEventHandler DragPanelMoving;
		[Category("DragPanel Events"), Description("Raised when the dragged or resized panel is let go")]
		public event DragPanelMouseEventHandler DragPanelMoved;
		[Category("DragPanel Events"), Description("Raised when the panel is double-clicked")]
		public event DragPanelMouseEventHandler DragPanelDoubleClicked;

		public int pindex = -1;
		public int cindex = -1;

		private int normalWidth;
		private int normalHeight;
		private bool expanded;
		private bool selected;
		private bool dragging;
		private bool isResizing;
		private Point dragStart;
		private Rectangle boundsAtDragStart;

		public DragPanel()
		{
			SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
			BackColor = SystemColors.Window;
		}

		/// <summary>
		/// The size the panel has when it is not expanded.
		/// </summary>
		[Browsable(false)]
		public int NormalWidth
		{
			get { return normalWidth; }
			set { normalWidth = value; }
		}

		[Browsable(false)]
		public int NormalHeight
		{
			get { return normalHeight; }
			set { normalHeight = value; }
		}

		[Browsable(false)]
		public bool Expanded
		{
			get { return expanded; }
		}

		/// <summary>
		/// True while the corner is dragged, until the panel has told it was let go.
		/// </summary>
		[Browsable(false)]
		public bool IsResizing
		{
			get { return isResizing; }
		}

		/// <summary>
		/// Marks the panel another panel is dragged over.
		/// </summary>
		[Browsable(false)]
		public bool Selected
		{
			get { return selected; }
			set
			{
				if (selected != value)
				{
					selected = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Fills the given size from the top left of its parent, keeping the normal size for
		/// Contrast.
		/// </summary>
		public void Expand(int width, int height)
		{
			expanded = true;
			Bounds = new Rectangle(0, 0, width, height);
		}

		/// <summary>
		/// Goes back from expanded to the normal size.
		/// </summary>
		public void Contrast()
		{
			expanded = false;
			Size = new Size(normalWidth, normalHeight);
		}

		private Rectangle GripRectangle
		{
			get { return new Rectangle(Width - GRIP_SIZE, Height - GRIP_SIZE, GRIP_SIZE, GRIP_SIZE); }
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Button != MouseButtons.Left || e.Clicks > 1)
				return;
			dragging = true;
			isResizing = !expanded && GripRectangle.Contains(e.X, e.Y);
			dragStart = Control.MousePosition;
			boundsAtDragStart = Bounds;
			Capture = true;
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			Cursor = isResizing || GripRectangle.Contains(e.X, e.Y) ? Cursors.SizeNWSE : Cursors.SizeAll;
			if (!dragging)
				return;
			Point now = Control.MousePosition;
			int dx = now.X - dragStart.X, dy = now.Y - dragStart.Y;
			if (isResizing)
				Size = new Size(Math.Max(2 * GRIP_SIZE, boundsAtDragStart.Width + dx), Math.Max(2 * GRIP_SIZE, boundsAtDragStart.Height + dy));
			else
				Location = new Point(boundsAtDragStart.Left + dx, boundsAtDragStart.Top + dy);
			if (DragPanelMoving != null)
				DragPanelMoving(this);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (!dragging)
				return;
			dragging = false;
			Capture = false;
			if (Bounds != boundsAtDragStart && DragPanelMoved != null)
				DragPanelMoved(this);
			isResizing = false;
		}

		protected override void OnDoubleClick(EventArgs e)
		{
			base.OnDoubleClick(e);
			dragging = false;
			isResizing = false;
			if (DragPanelDoubleClicked != null)
				DragPanelDoubleClicked(this);
		}

		/// <summary>
		/// A frame, thick in the highlight colour while the panel is marked, and the size grip.
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			Rectangle r = ClientRectangle;
			if (selected)
			{
				using (Pen pen = new Pen(SystemColors.Highlight, 3))
					e.Graphics.DrawRectangle(pen, r.Left + 1, r.Top + 1, r.Width - 3, r.Height - 3);
			}
			else
			{
				ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid);
			}
			if (!expanded)
				ControlPaint.DrawSizeGrip(e.Graphics, BackColor, GripRectangle);
		}
	}
}
