/*
 * Lays out and paints one level of a popup menu in a borderless topmost form, and reads items,
 * font, image list, style and colours from its PopupMenu each time it uses them. Layout is worked
 * out on demand: CalculateDimensions sums the item heights and finds the widest text, and
 * GetItemRectangle walks down from the top on every call, so hit testing and painting share one
 * geometry. Mouse and key input move hotIndex through SetHotIndex, which copies it into
 * menu.SelectedIndex, repaints, and starts or stops the sub menu timer. Each sub menu is a new
 * PopupMenu whose window links back through parentWindow, so RootWindow can reach the top menu
 * from any level.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using SharpLibrary.Collections;
using SharpLibrary.General;
using SharpLibrary.WinControls;

namespace SharpLibrary.Menus
{
	/// <summary>
	/// The window a PopupMenu shows: its items drawn in the menu's style and colours, the item
	/// under the mouse or chosen by the arrow keys highlighted. Clicking an item closes the menu
	/// and raises the item's Click; resting on an item that has items opens them in a sub menu
	/// after PopupDelay. The menu closes when another window is activated or Escape is pressed.
	/// </summary>
	internal class PopupMenuWindow : Form
	{
		/// <summary>
		/// The Office 2003 strip gradient, built once by the first window that draws it; the menu
		/// clears it whenever its colours may have changed.
		/// </summary>
		internal static Brush cachedOffice2003Brush;

		/// <summary>
		/// Width in pixels of the two-ring border on each side; the strip and the item rectangles
		/// start inside it.
		/// </summary>
		private const int FRAME = 2;
		private const int TEXT_MARGIN = 8;
		/// <summary>
		/// Space reserved at the right of every item for the sub menu arrow, whether or not the
		/// item has one.
		/// </summary>
		private const int ARROW_WIDTH = 20;
		private const int SEPARATOR_HEIGHT = 5;

		/// <summary>
		/// Its MenuItems, ImageList, Font and colours are read live on each use, not copied into
		/// this window.
		/// </summary>
		private PopupMenu menu;
		/// <summary>
		/// Index of the highlighted item, or -1 for none; neither the mouse nor the arrow keys ever
		/// make a separator hot.
		/// </summary>
		private int hotIndex = -1;
		/// <summary>
		/// True between mouse down and mouse up, so the hot item is drawn in its pressed look.
		/// </summary>
		private bool pressed;
		/// <summary>
		/// Set by the parent window after it opens this window as a sub menu; it stays null for the
		/// root window.
		/// </summary>
		private PopupMenuWindow parentWindow;
		private PopupMenu subMenu;
		/// <summary>
		/// Index of the item whose sub menu is open, or -1; that item stays highlighted while the
		/// mouse is inside the sub menu.
		/// </summary>
		private int subMenuIndex = -1;
		private Timer popupTimer = new Timer();

		public PopupMenuWindow(PopupMenu menu)
		{
			this.menu = menu;
			FormBorderStyle = FormBorderStyle.None;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.Manual;
			TopMost = true;
			KeyPreview = true;
			// Painting happens only in OnPaint, into a double buffer, so highlighting an item does
			// not flicker.
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
			Font = menu.Font;
			popupTimer.Tick += new EventHandler(OnPopupTimer);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				// Disposing the open sub menu's window makes it dispose its own sub menu in turn,
				// so the whole chain goes with this window.
				popupTimer.Dispose();
				if (subMenu != null && subMenu.menuWindow != null)
					subMenu.menuWindow.Dispose();
			}
			base.Dispose(disposing);
		}

		private PopupMenuItemCollection Items
		{
			get { return menu.MenuItems; }
		}

		private int StripWidth
		{
			// The image width plus 8 pixels, or 24 when there is no image list.
			get { return (menu.ImageList != null ? menu.ImageList.ImageSize.Width : 16) + 8; }
		}

		private int ItemHeight
		{
			// Example: a 13-pixel font with 16-pixel images gives max(13, 16) + 6 = 22.
			get { return Math.Max(menu.Font.Height, menu.ImageList != null ? menu.ImageList.ImageSize.Height : 16) + 6; }
		}

		/// <summary>
		/// The size the window needs: the widest item with the image strip and the sub menu arrow,
		/// and every item's height, inside the frame.
		/// </summary>
		public void CalculateDimensions(out int width, out int height)
		{
			int textWidth = 0;
			height = 2 * FRAME;
			// A throwaway 1x1 bitmap supplies a Graphics for measuring text without needing a
			// window.
			using (Bitmap bitmap = new Bitmap(1, 1))
			using (Graphics g = Graphics.FromImage(bitmap))
			{
				foreach (PopupMenuItem item in Items)
				{
					if (item.IsSeparator)
					{
						// Separators add a fixed 5 pixels and never widen the menu.
						height += SEPARATOR_HEIGHT;
						continue;
					}
					height += ItemHeight;
					textWidth = Math.Max(textWidth, (int)Math.Ceiling(g.MeasureString(item.Text, menu.Font).Width));
				}
			}
			// Example: a single 60-pixel text with no image list gives 4 + 24 + 8 + 60 + 20 = 116.
			width = 2 * FRAME + StripWidth + TEXT_MARGIN + textWidth + ARROW_WIDTH;
		}

		public Size GetMenuSize()
		{
			int width, height;
			CalculateDimensions(out width, out height);
			return new Size(width, height);
		}

		/// <summary>
		/// Shows the menu at the point of the control, kept on the screen.
		/// </summary>
		public void Show(Control parentControl, Point pos)
		{
			Size size = GetMenuSize();
			// pos is relative to the control; with no control it is taken as screen coordinates
			// already.
			Point screenPos = parentControl != null ? parentControl.PointToScreen(pos) : pos;
			// With null, GetSafeDisplayPoint uses the screen under the point, and a menu too tall
			// for the room below it is moved up so its bottom meets the bottom of the working
			// area.
			Bounds = new Rectangle(DrawUtil.GetSafeDisplayPoint(null, size, screenPos), size);
			// An out-of-range SelectedIndex counts as no highlight.
			hotIndex = menu.SelectedIndex >= 0 && menu.SelectedIndex < Items.Count ? menu.SelectedIndex : -1;
			// the window may open under the mouse; the move that reports it selects nothing
			menu.SkipNextMouseMoveMessage = true;
			Form owner = parentControl != null ? parentControl.FindForm() : null;
			if (owner != null && owner != this)
				Show(owner);
			else
				Show();
		}

		/// <summary>
		/// Hides this window and the sub menu open from it.
		/// </summary>
		public void HideMenu()
		{
			// The timer is stopped first so a pending sub menu cannot open after the window hides.
			popupTimer.Stop();
			CloseSubMenu();
			hotIndex = -1;
			pressed = false;
			Hide();
		}

		private PopupMenuWindow RootWindow
		{
			get
			{
				PopupMenuWindow window = this;
				while (window.parentWindow != null)
					window = window.parentWindow;
				return window;
			}
		}

		private Rectangle GetItemRectangle(int index)
		{
			// Example: with ItemHeight 22 and the items item, separator, item, index 2 starts at 2
			// + 22 + 5 = 29.
			int top = FRAME;
			for (int i = 0; i < index; i++)
				top += Items[i].IsSeparator ? SEPARATOR_HEIGHT : ItemHeight;
			return new Rectangle(FRAME, top, Width - 2 * FRAME, Items[index].IsSeparator ? SEPARATOR_HEIGHT : ItemHeight);
		}

		private int ItemFromPoint(Point pt)
		{
			for (int i = 0; i < Items.Count; i++)
			{
				if (GetItemRectangle(i).Contains(pt))
					return Items[i].IsSeparator ? -1 : i;
			}
			return -1;
		}

		private void SetHotIndex(int index)
		{
			// Returning early keeps the timer from restarting on every mouse move within one item.
			if (index == hotIndex)
				return;
			hotIndex = index;
			// SelectedIndex is kept in step because Show reads it to restore the highlight.
			menu.SelectedIndex = index;
			Invalidate();
			// resting on an item with items opens them after the delay
			popupTimer.Stop();
			if (index != -1 && Items[index].MenuItems.Count > 0 && Items[index].Enabled)
			{
				// A zero or negative PopupDelay still gets 1 ms, since a Windows Forms timer needs
				// a positive interval.
				popupTimer.Interval = Math.Max(1, menu.PopupDelay);
				popupTimer.Start();
			}
			else if (index != subMenuIndex)
			{
				// Moving to a plain item closes an open sub menu; moving back onto the item that
				// owns it leaves the sub menu open.
				CloseSubMenu();
			}
		}

		private void OnPopupTimer(object sender, EventArgs e)
		{
			popupTimer.Stop();
			// hotIndex is still the item that started the timer, because any change of the hot
			// item stops the timer.
			OpenSubMenu(hotIndex);
		}

		private void OpenSubMenu(int index)
		{
			// Nothing happens when there is no item, when this item's sub menu is already open, or
			// when the item has no children.
			if (index == -1 || index == subMenuIndex || Items[index].MenuItems.Count == 0)
				return;
			CloseSubMenu();
			// Every opening makes a fresh PopupMenu that takes this menu's look through
			// CopyProperties.
			subMenu = new PopupMenu();
			menu.CopyProperties(subMenu);
			foreach (PopupMenuItem item in Items[index].MenuItems)
				subMenu.MenuItems.Add(item);
			subMenu.ParentMenuItem = Items[index];
			subMenuIndex = index;
			Rectangle itemRect = GetItemRectangle(index);
			// The point is relative to this window, so the sub menu opens at its right edge, level
			// with the item.
			subMenu.Show(this, new Point(Width - FRAME, itemRect.Top - FRAME));
			// This back link is what lets Left and RootWindow reach this window from the sub menu.
			subMenu.menuWindow.parentWindow = this;
		}

		private void CloseSubMenu()
		{
			if (subMenu != null)
			{
				subMenu.Hide();
				subMenu = null;
			}
			subMenuIndex = -1;
		}

		/// <summary>
		/// Closes the whole menu, then raises the item's Click.
		/// </summary>
		private void ClickItem(int index)
		{
			// Clicks on disabled items and on empty space are ignored.
			if (index == -1 || !Items[index].Enabled)
				return;
			// An item with children opens its sub menu at once instead of raising Click.
			if (Items[index].MenuItems.Count > 0)
			{
				OpenSubMenu(index);
				return;
			}
			PopupMenuItem item = Items[index];
			RootWindow.menu.Hide();
			item.PerformClick();
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			// The flag set by Show is used up here, so the first move after the menu opens keeps
			// the highlight taken from SelectedIndex.
			if (menu.SkipNextMouseMoveMessage)
			{
				menu.SkipNextMouseMoveMessage = false;
				return;
			}
			SetHotIndex(ItemFromPoint(new Point(e.X, e.Y)));
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			pressed = true;
			SetHotIndex(ItemFromPoint(new Point(e.X, e.Y)));
			// Needed when the pressed item was already hot, because SetHotIndex then returns
			// without repainting.
			Invalidate();
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			pressed = false;
			// Click goes to the item under the mouse on release, which may not be the one pressed.
			ClickItem(ItemFromPoint(new Point(e.X, e.Y)));
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			// While a sub menu is open, leaving toward it keeps its item highlighted.
			if (subMenuIndex == -1)
				SetHotIndex(-1);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			switch (e.KeyCode)
			{
				case Keys.Down:
				case Keys.Up:
					int step = e.KeyCode == Keys.Down ? 1 : -1;
					for (int i = 1; i <= Items.Count; i++)
					{
						// Adding twice the count keeps the sum non-negative before the modulo.
						// Example with 4 items and nothing hot: Up gives (0 - 1 + 8) % 4 = 3, the
						// last item, and Down gives (-1 + 1 + 8) % 4 = 0.
						int index = ((hotIndex == -1 && step < 0 ? 0 : hotIndex) + step * i + Items.Count * 2) % Items.Count;
						// Each offset up to Count is tried, so separators are skipped; if every
						// item is a separator, nothing changes.
						if (!Items[index].IsSeparator)
						{
							SetHotIndex(index);
							break;
						}
					}
					break;
				case Keys.Right:
					OpenSubMenu(hotIndex);
					break;
				case Keys.Left:
					// Only a sub menu goes back to its parent; in the root window Left does
					// nothing.
					if (parentWindow != null)
					{
						parentWindow.CloseSubMenu();
						parentWindow.Activate();
					}
					break;
				case Keys.Enter:
					ClickItem(hotIndex);
					break;
				case Keys.Escape:
					// Escape closes every level, not only this one.
					RootWindow.menu.Hide();
					break;
			}
			// Every key is marked handled, even ones not listed above.
			e.Handled = true;
		}

		/// <summary>
		/// The menu closes when a window other than its own windows becomes active.
		/// </summary>
		protected override void OnDeactivate(EventArgs e)
		{
			base.OnDeactivate(e);
			// Deferred so that Form.ActiveForm already shows the newly active window when checked;
			// BeginInvoke needs a created handle.
			if (IsHandleCreated)
				BeginInvoke(new MethodInvoker(CloseWhenInactive));
		}

		private void CloseWhenInactive()
		{
			if (!Visible)
				return;
			Form active = Form.ActiveForm;
			// Walks from the root down the open sub menus; if any of them is active, focus only
			// moved between menu levels.
			for (PopupMenuWindow window = RootWindow; window != null; window = window.subMenu != null ? window.subMenu.menuWindow : null)
			{
				if (window == active)
					return;
			}
			RootWindow.menu.Hide();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			Rectangle client = ClientRectangle;
			using (Brush back = new SolidBrush(menu.BackColor))
				g.FillRectangle(back, client);
			if (menu.BackgroundBitmap != null && menu.EnableBackgroundPainting)
				g.DrawImage(menu.BackgroundBitmap, client);

			// the image strip on the left
			Rectangle strip = new Rectangle(FRAME, FRAME, StripWidth, client.Height - 2 * FRAME);
			if (menu.Style == PopupMenuStyle.Office2003)
			{
				// The gradient spans the strip of the window that paints first, one pixel wider;
				// later windows reuse the brush as it was built.
				if (cachedOffice2003Brush == null)
					cachedOffice2003Brush = new LinearGradientBrush(new Rectangle(strip.Left, strip.Top, strip.Width + 1, strip.Height), menu.StripGradientStartColor, menu.StripGradientEndColor, LinearGradientMode.Horizontal);
				g.FillRectangle(cachedOffice2003Brush, strip);
			}
			else
			{
				using (Brush stripe = new SolidBrush(menu.StripeColor))
					g.FillRectangle(stripe, strip);
			}

			for (int i = 0; i < Items.Count; i++)
				DrawItem(g, Items[i], GetItemRectangle(i), i == hotIndex || i == subMenuIndex);

			// The frame is drawn last so that neither the strip nor the items cover it.
			using (Pen outer = new Pen(menu.FrameOuterBorderColor))
			using (Pen inner = new Pen(menu.FrameInnerBorderColor))
			{
				g.DrawRectangle(outer, 0, 0, client.Width - 1, client.Height - 1);
				g.DrawRectangle(inner, 1, 1, client.Width - 3, client.Height - 3);
			}
		}

		private void DrawItem(Graphics g, PopupMenuItem item, Rectangle rect, bool hot)
		{
			if (item.IsSeparator)
			{
				// The line starts past the strip and the text margin, at the vertical middle of
				// the 5-pixel row.
				using (Pen pen = new Pen(menu.SeparatorColor))
					g.DrawLine(pen, rect.Left + StripWidth + TEXT_MARGIN, rect.Top + rect.Height / 2, rect.Right - 1, rect.Top + rect.Height / 2);
				return;
			}

			if (hot && item.Enabled)
			{
				// One pixel smaller, because DrawRectangle covers width + 1 pixels.
				Rectangle highlight = new Rectangle(rect.Left, rect.Top, rect.Width - 1, rect.Height - 1);
				if (menu.Style == PopupMenuStyle.Office2003)
				{
					// A transparent fill makes DrawOffice2003Button skip its solid fill and draw
					// only the orange gradient and frame.
					DrawUtil.DrawOffice2003Button(g, rect, pressed ? DrawState.Pressed : DrawState.Hot, Color.Transparent);
				}
				else
				{
					using (Brush brush = new SolidBrush(pressed ? menu.PressedItemColor : menu.SelectedItemColor))
						g.FillRectangle(brush, highlight);
					using (Pen pen = new Pen(menu.SelectedItemBorderColor))
						g.DrawRectangle(pen, highlight);
				}
			}

			ImageListEx images = menu.ImageList;
			// An index outside the image list draws no image.
			if (images != null && item.ImageIndex >= 0 && item.ImageIndex < images.Count)
			{
				Size size = images.ImageSize;
				int x = rect.Left + (StripWidth - size.Width) / 2;
				int y = rect.Top + (rect.Height - size.Height) / 2;
				if (!item.Enabled)
				{
					DrawUtil.DrawImageDisabled(g, images.GetImage(item.ImageIndex), x, y, size.Width, size.Height);
				}
				else if (hot && menu.DrawImagePopupEffect)
				{
					// the image lifts: its grey shadow, then the image up and to the left
					DrawUtil.DrawImageDisabled(g, images.GetImage(item.ImageIndex), x + 1, y + 1, size.Width, size.Height);
					images.DrawImage(g, x - 1, y - 1, item.ImageIndex);
				}
				else
				{
					images.DrawImage(g, x, y, item.ImageIndex);
				}
			}

			// The text starts after the strip and the margin and stops before the arrow space.
			Rectangle textRect = new Rectangle(rect.Left + StripWidth + TEXT_MARGIN, rect.Top, rect.Width - StripWidth - TEXT_MARGIN - ARROW_WIDTH, rect.Height);
			using (Brush brush = new SolidBrush(item.Enabled ? menu.ForeColor : menu.DisableTextColor))
			using (StringFormat format = new StringFormat(StringFormatFlags.NoWrap))
			{
				format.LineAlignment = StringAlignment.Center;
				// An ampersand underlines the next character as an access key.
				format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;
				g.DrawString(item.Text, menu.Font, brush, textRect, format);
			}

			if (item.MenuItems.Count > 0)
			{
				// A right-pointing triangle 4 pixels wide and 8 high, placed in the arrow space 12
				// pixels in from the right edge.
				int x = rect.Right - ARROW_WIDTH / 2 - 2;
				int y = rect.Top + rect.Height / 2;
				using (Brush arrow = new SolidBrush(item.Enabled ? menu.ArrowColor : menu.DisableTextColor))
					g.FillPolygon(arrow, new Point[] { new Point(x, y - 4), new Point(x + 4, y), new Point(x, y + 4) });
			}
		}
	}
}
