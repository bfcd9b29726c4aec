/*
 * Implements a borderless topmost window that hosts a PopupControl's ChildControl, framed by a
 * border and optionally a bottom resize bar with a size grip and a close button. Pressing the left
 * button on the grip starts a resize, which either changes the size while the mouse moves or draws
 * a rubber-band frame and applies it on release, then copies the final size back into the
 * PopupControl. Losing focus, the close button, Escape, and the configured click mode on the child
 * all ask the PopupControl to hide through FireHideDropDown. The child is laid out inside the
 * border and above the resize bar whenever the size changes and the first time the form becomes
 * visible.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	public class PopupForm : System.Windows.Forms.Form
	{
		/// <summary>
		/// Height of the bar at the bottom; it is kept free of the child in ResizeChild and used to
		/// centre the close button.
		/// </summary>
		internal const int RESIZE_BAR_HEIGHT = 21;
		private const int GRIPPER_WIDTH = 16;
		private const int GRIPPER_HEIGHT = 16;

		private const int HORIZONTAL_MARGIN = 2;
		private const int CLOSE_IMAGE_WIDTH = 14;
		private const int CLOSE_IMAGE_HEIGHT = 14;
		/// <summary>
		/// Smallest width and height a resize will apply; several height checks use the literal 40,
		/// which has the same value.
		/// </summary>
		private const int MINIMUM_SIZE = 40; // minimum size of dropdown

		private const int WM_DESTROY = 0x0002;

		/// <summary>
		/// When this is null, losing focus and Escape do not hide the popup, and a finished resize
		/// is not copied back.
		/// </summary>
		internal Control parentControl;
		private PopupControl popupControl;

		/// <summary>
		/// Recomputed on every paint and left empty when no grip is drawn, so mouse hit tests fail
		/// while there is no grip.
		/// </summary>
		private Rectangle gripperRect = Rectangle.Empty;
		/// <summary>
		/// The last rubber-band frame drawn during a resize, passed to the next draw together with
		/// the new frame.
		/// </summary>
		private Rectangle reversibleFrameRect = Rectangle.Empty;

		private IntPtr hTheme = IntPtr.Zero;
		private Point lastPoint = Point.Empty;

		/// <summary>
		/// Mouse position and form size at mouse-down; they are reset to -1 when the resize ends.
		/// </summary>
		private int startX = -1;
		private int startY = -1;
		private int startWidth = -1;
		private int startHeight = -1;

		private bool doingResizing = false;
		/// <summary>
		/// Makes the first-show layout in OnVisibleChanged run only once.
		/// </summary>
		private bool childResized = false;
		internal ButtonEx closeButton = new ButtonEx();

		public PopupForm(PopupControl popupControl, Control parentControl)
		{
			this.popupControl = popupControl;
			this.parentControl = parentControl;
			// Double buffering, plus a redraw on resize, so the border and the resize bar repaint
			// cleanly at each new size.
			SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
			FormBorderStyle = FormBorderStyle.None;
			StartPosition = FormStartPosition.Manual;
			TopMost = true;
			ShowInTaskbar = false;
			BackColor = SystemColors.Window;
			Deactivate += new System.EventHandler(this.OnDropDownLostFocus);

			this.closeButton.StockImage = StockImage.Close;
			this.closeButton.Size = new Size(CLOSE_IMAGE_WIDTH, CLOSE_IMAGE_HEIGHT);
			this.closeButton.Click += new EventHandler(this.OnCloseButtonClick);
			this.closeButton.drawBorderInNormalMode = false;
			this.Controls.Add(this.closeButton);
			// The window handle is created here so that Handle is already valid when painting or
			// resizing first runs.
			CreateHandle();
	
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				Deactivate -= new System.EventHandler(this.OnDropDownLostFocus);
				if (hTheme != IntPtr.Zero)
					UxTheme.CloseThemeData(hTheme);
			}
			base.Dispose(disposing);
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated (e);
		}

		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
		{
			base.SetBoundsCore (x, y, width, height, specified);
			Rectangle clientRect = ClientRectangle;
			// Centres the close button vertically in the resize bar, 6 pixels from the left edge;
			// with a client height of 100 and a 14-pixel button this gives 100 - 21 + 3 - 1 = 81.
			int topStart = clientRect.Bottom - RESIZE_BAR_HEIGHT + (RESIZE_BAR_HEIGHT - this.closeButton.Height) / 2 - 1; 
			this.closeButton.Bounds = new Rectangle(clientRect.Left + 6, topStart, 
				this.closeButton.Width, this.closeButton.Height);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint (e);
			DrawDropDownWindow(e.Graphics);		
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove (e);
			if(!doingResizing)
			{
				if(gripperRect.Contains(new Point(e.X, e.Y)))
					Cursor = Cursors.SizeNWSE;
				else
					Cursor = Cursors.Default;
			}

			if(doingResizing)
			{
				// Offsets are measured from the mouse-down point, and lastPoint is not updated
				// afterwards, so the threshold test compares against the starting point.
				int xval = e.X - startX;
				int yval = e.Y - startY;

				if( (Math.Abs(lastPoint.X - e.X) > popupControl.ReversibleFrameWidth) ||
					(Math.Abs(lastPoint.Y - e.Y) > popupControl.ReversibleFrameWidth) ) 
				{
					if(popupControl.DropDownResizeMode == DropDownResizeMode.Immediate)
					{
						// Each axis changes only above the minimum, so dragging from width 200 by
						// +40 gives 240, and shrinking below 40 leaves that axis alone.
						if(startWidth + xval > MINIMUM_SIZE)
							Width = startWidth + xval;
						if(startHeight + yval > 40)
							Height = startHeight + yval;
					}
					else
					{
						// In rubber-band mode, an axis that would fall below the minimum keeps the
						// previous frame's size.
						int width = reversibleFrameRect.Width;
						int height = reversibleFrameRect.Height;

						if(startWidth + xval > MINIMUM_SIZE)
							width = startWidth + xval;
						if(startHeight + yval > 40)
							height = startHeight + yval;

						Rectangle oldRect = reversibleFrameRect;
						reversibleFrameRect = new Rectangle(Left, Top, width, height);
						// Both the new frame and the previous frame are drawn, so the old outline
						// is replaced by the new one on screen.
						DrawUtil.DrawReversibleFrame(new Rectangle[] { reversibleFrameRect, oldRect }, popupControl.ReversibleFrameWidth);
					}
				}
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown (e);
			if((e.Button == MouseButtons.Left) &&
				(gripperRect.Contains(new Point(e.X, e.Y))) &&
				(doingResizing == false))
			{
				doingResizing = true;
				startX = e.X;
				startY = e.Y;
				startWidth = Width;
				startHeight = Height;
				lastPoint = new Point(e.X, e.Y);

				if(popupControl.DropDownResizeMode == DropDownResizeMode.RubberBanding)
				{
					// Painting is suspended for the duration of the drag, and the first frame is
					// drawn at the current bounds.
					WindowsAPI.BeginUpdate(Handle);
					reversibleFrameRect = new Rectangle(Left, Top, startWidth, startHeight);
					DrawUtil.DrawReversibleFrame(new Rectangle[] { reversibleFrameRect }, popupControl.ReversibleFrameWidth);
				}
			}
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp (e);
			if( (e.Button == MouseButtons.Left) &&
				(doingResizing == true) )
			{
				int xval = e.X - startX;
				int yval = e.Y - startY;

				if(popupControl.DropDownResizeMode == DropDownResizeMode.RubberBanding)
				{
					// Painting is resumed and the last frame is drawn once more before its size is
					// applied.
					WindowsAPI.EndUpdate(Handle);
					DrawUtil.DrawReversibleFrame(new Rectangle[] { reversibleFrameRect }, popupControl.ReversibleFrameWidth);
					// adjust width and height
					if(reversibleFrameRect.Width > MINIMUM_SIZE) 
						Width = reversibleFrameRect.Width;
					if(reversibleFrameRect.Height > MINIMUM_SIZE) 
						Height = reversibleFrameRect.Height;
				}
				else
				{
					if(startWidth + xval > MINIMUM_SIZE)
						Width = startWidth + xval;
					if(startHeight + yval > 40)
						Height = startHeight + yval;
				}
				if(parentControl != null)
				{
					popupControl.DropDownWidth = Width;
					popupControl.DropDownHeight = Height;
				}

				// Clears the drag state so the next mouse-down can start a new resize.
				startX = -1;
				startY = -1;
				startWidth = -1;
				startHeight = -1;
				reversibleFrameRect = Rectangle.Empty;
				doingResizing = false;
			}
		}

		// layout
		protected override void OnSizeChanged(EventArgs e)
		{
			base.OnSizeChanged (e);
			ResizeChild();
		}

		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged (e);
			// The child is laid out on the first show, because the size may already be final
			// before it becomes visible.
			if(Visible) 
			{
				if(this.childResized == false)
				{
					childResized = true;
					ResizeChild();
				}
			}
		}
		
		// protected
		protected override void WndProc(ref Message message)
		{
			// Messages are ignored once the window object is no longer valid; WM_DESTROY is
			// dropped, and so is WM_ACTIVATE while the form is hidden.
			if(!DrawUtil.IsValidWindowObject(this)) return;
			if(message.Msg == WM_DESTROY) return;
			if((message.Msg == NativeMethods.WM_ACTIVATE) && (Visible == false)) return;

			base.WndProc(ref message);

			switch(message.Msg)
			{
				// CHANGE_THEME
				case NativeMethods.WM_THEMECHANGED:
				{
					// Releases the cached theme handle so the next paint opens it again under the
					// new theme.
					if(hTheme != IntPtr.Zero)
					{
						UxTheme.CloseThemeData(hTheme);
						hTheme = IntPtr.Zero;
					}
					break;
				}
			}
		}

		protected override System.Drawing.Size DefaultSize
		{
			get
			{
				return new System.Drawing.Size(100, 100);
			}
		}

		private void DrawDropDownWindow(Graphics g)
		{
			gripperRect = Rectangle.Empty;

			Rectangle rcClient = ClientRectangle;
			using (Pen borderPen = new Pen(popupControl.DropDownBorderColor))
			{
				// Width and height are reduced by 1 because DrawRectangle covers one extra pixel
				// on the right and bottom.
				g.DrawRectangle(borderPen, rcClient.Left, rcClient.Top, rcClient.Width - 1, rcClient.Height - 1);
			}
			// Later drawing stays inside the 1-pixel border.
			rcClient.Inflate(-1, -1);

			if(popupControl.ShowResizeBar == true)
			{
				// Draw the resize-bar
				Rectangle rcResizeBar = new Rectangle(rcClient.Left + 1, rcClient.Bottom - RESIZE_BAR_HEIGHT, rcClient.Width - 1, RESIZE_BAR_HEIGHT);
				using (Brush resizeBarBrush = new SolidBrush(popupControl.ResizeBarColor))
				{
					g.FillRectangle(resizeBarBrush, rcResizeBar.Left, rcResizeBar.Top, rcResizeBar.Width - 1, rcResizeBar.Height - 1);
				}
				using (Pen resizeBarBorderPen = new Pen(popupControl.ResizeBarBorderColor))
				{
					g.DrawRectangle(resizeBarBorderPen, rcResizeBar.Left, rcResizeBar.Top, rcResizeBar.Width - 2, rcResizeBar.Height - 2);
				}

				int topStart = 0;

				if(popupControl.ShowResizeGrip == true)
				{
					topStart  = rcResizeBar.Top + 2;
					// The grip sits 20 pixels in from the inner right edge and 2 pixels below the
					// top of the bar.
					gripperRect = new Rectangle(rcClient.Right - 16 - 4, topStart, GRIPPER_WIDTH, GRIPPER_HEIGHT);
					if( (popupControl.VisualStyle == VisualStyle.XPTheme) &&
						(WindowsAPI.IsWindowsXPThemeEnabled() == true) )
					{
						if(hTheme == IntPtr.Zero)
						{
							// The status-bar theme is opened lazily and cached until disposal or a
							// theme change.
							hTheme = UxTheme.OpenThemeData(Handle, "STATUS");
						}
							
						if(hTheme != IntPtr.Zero)
						{
							UxTheme.DrawThemedStatusBarGripper(hTheme, g, gripperRect);
						}

					}
					else
					{
						// Without XP theming, the stock size grip is drawn in ResizeGripColor.
						ControlPaint.DrawSizeGrip(g, popupControl.ResizeGripColor, gripperRect);
					}

				}
			}
		}
		private void OnDropDownLostFocus(object sender,EventArgs e)
		{
			if( (parentControl != null) &&
				(popupControl.CloseOnLostFocus == true) )
			{
				popupControl.FireHideDropDown(Point.Empty);
			}
		}
		private void OnCloseButtonClick(object sender, EventArgs e)
		{
			popupControl.FireHideDropDown(Point.Empty);
		}

		internal void ResizeChild()
		{
			// The child fills the area inside the 1-pixel border, minus the resize bar when one is
			// shown.
			Rectangle rcClient = ClientRectangle;
			rcClient.Inflate(-1, -1);

			if(popupControl.ChildControl != null)
			{
				if(popupControl.ShowResizeBar == true)
				{
					popupControl.ChildControl.Bounds = new Rectangle(rcClient.Left, rcClient.Top, rcClient.Width, rcClient.Height - RESIZE_BAR_HEIGHT);
				}
				else
				{
					popupControl.ChildControl.Bounds = new Rectangle(rcClient.Left, rcClient.Top, rcClient.Width, rcClient.Height);
				}
			}
		}
		internal void OnChildClick(object sender, EventArgs e)
		{
			if(popupControl.DropDownCloseMode == DropDownCloseMode.Click)
			{
				// The screen mouse position is converted to this form's client coordinates before
				// being passed on.
				Point clickedPoint = Control.MousePosition;
				clickedPoint = PointToClient(clickedPoint);
				popupControl.FireHideDropDown(clickedPoint);
			}
		}
		internal void OnChildDoubleClick(object sender, EventArgs e)
		{
			if(popupControl.DropDownCloseMode == DropDownCloseMode.DoubleClick)
			{
				Point clickedPoint = Control.MousePosition;
				clickedPoint = PointToClient(clickedPoint);
				popupControl.FireHideDropDown(clickedPoint);
			}
		}
		internal void OnChildKeyUp(object sender, KeyEventArgs e)
		{
			if( (e.KeyCode == Keys.Escape) &&
				(parentControl != null) )
			{
				popupControl.FireHideDropDown(Point.Empty);
			}
		}
		internal void OnChildMouseUp(object sender, MouseEventArgs e)
		{
			// e.X and e.Y are relative to the control that raised the event, not converted like in
			// OnChildClick.
			Point clickedPoint = new Point(e.X, e.Y);
			if( (popupControl.DropDownCloseMode == DropDownCloseMode.LeftClick) &&
				(e.Button == MouseButtons.Left) )
			{
				popupControl.FireHideDropDown(clickedPoint);
			}
			else if( (popupControl.DropDownCloseMode == DropDownCloseMode.RightClick) &&
				(e.Button == MouseButtons.Right) )
			{
				popupControl.FireHideDropDown(clickedPoint);
			}
		}
		/// <summary>
		/// Exposes the protected DesignMode flag to other code in the assembly.
		/// </summary>
		internal bool IsDesignMode()
		{
			return DesignMode;
		}
	}
}
