using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A combo box whose drop-down portion is any control: derived boxes put theirs in
	/// dropDownWindow.ChildControl. The box shows an icon of ImageList and its text; a click or
	/// F4 drops the window down below it, and a click in the window closes it unless
	/// CanHideDropDown says no.
	/// </summary>
	[Designer("SharpLibrary.Designers.AdvancedComboBoxDesigner")]
	public class AdvancedComboBox : ControlEx
	{
		private const int DROPDOWN_BORDER = 2;

		/// <summary>
		/// The drop-down window and its child control.
		/// </summary>
		protected PopupControl dropDownWindow;

		/// <summary>
		/// While set and DropDownWidth is -1, the drop-down takes the width of the box, which
		/// resizes its child; else it keeps the child's width.
		/// </summary>
		protected bool allowChildResize = true;

		private ImageListEx imageList;
		private int imageIndex = -1;
		private int iconToTextMargin = 2;
		private int dropDownWidth = -1;
		private int dropDownHeight = 200;
		private bool droppedDown;
		private bool hot;

		public AdvancedComboBox()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer |
				ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
			BackColor = SystemColors.Window;
			dropDownWindow = new PopupControl(this);
			dropDownWindow.DropDownCloseMode = DropDownCloseMode.Click;
			dropDownWindow.HideDropDown += new PopupControlHideDropDownEventHandler(OnDropDownHiding);
			dropDownWindow.AfterHideDropDown += new EventHandler(OnDropDownHidden);
			Size = new Size(121, 21);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				dropDownWindow.Dispose();
			base.Dispose(disposing);
		}

		#region Properties
		/// <summary>
		/// The images the icon portion of the box is drawn from.
		/// </summary>
		[DefaultValue(null), Localizable(true), Category("Advanced ComboBox Properties"), Description("The image list to be used to draw the icon portion of the combo box")]
		public virtual ImageListEx ImageList
		{
			get { return imageList; }
			set
			{
				imageList = value;
				CalculateItemHeight();
				Invalidate();
			}
		}

		/// <summary>
		/// The image of ImageList shown before the text; -1 shows none.
		/// </summary>
		[DefaultValue(-1), Localizable(true), Category("Advanced ComboBox Properties")]
		public int ImageIndex
		{
			get { return imageIndex; }
			set
			{
				if (imageIndex != value)
				{
					imageIndex = value;
					Invalidate();
				}
			}
		}

		[DefaultValue(2), Localizable(true), Category("Advanced ComboBox Properties")]
		public int IconToTextMargin
		{
			get { return iconToTextMargin; }
			set
			{
				if (iconToTextMargin != value && value >= 0)
				{
					iconToTextMargin = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// The width of the drop-down window; -1 makes it follow the box.
		/// </summary>
		[Description("Width of the dropdown window"), DefaultValue(-1), Localizable(true), Category("Advanced ComboBox Properties")]
		public virtual int DropDownWidth
		{
			get { return dropDownWidth; }
			set { dropDownWidth = value; }
		}

		[Description("Height of the dropdown window"), DefaultValue(200), Localizable(true), Category("Advanced ComboBox Properties")]
		public virtual int DropDownHeight
		{
			get { return dropDownHeight; }
			set { dropDownHeight = value; }
		}

		[Description("Whether to show or not to show the resize bar at the bottom of the dropdown window"), DefaultValue(true), Localizable(true), Category("Advanced ComboBox Properties")]
		public virtual bool ShowResizeBar
		{
			get { return dropDownWindow.ShowResizeBar; }
			set { dropDownWindow.ShowResizeBar = value; }
		}

		[Description("Whether to show or not to show the resize grip of the dropdown window"), DefaultValue(true), Localizable(true), Category("Advanced ComboBox Properties")]
		public virtual bool ShowResizeGrip
		{
			get { return dropDownWindow.ShowResizeGrip; }
			set { dropDownWindow.ShowResizeGrip = value; }
		}
		#endregion

		#region Drop-down
		/// <summary>
		/// Shows the drop-down window below the box, or hides it when it is shown.
		/// </summary>
		private void ToggleDropDown()
		{
			if (droppedDown)
			{
				dropDownWindow.HidePopup();
				return;
			}
			if (dropDownWindow.ChildControl == null)
				return;

			ClearUnwantedProperties();
			int width = dropDownWidth >= 0 ? dropDownWidth : allowChildResize ? Width : dropDownWindow.ChildControl.Width + DROPDOWN_BORDER;
			int bar = ShowResizeBar ? PopupForm.RESIZE_BAR_HEIGHT : 0;
			dropDownWindow.DropDownWidth = Math.Max(1, width - DROPDOWN_BORDER);
			dropDownWindow.DropDownHeight = Math.Max(1, dropDownHeight - DROPDOWN_BORDER - bar);
			droppedDown = dropDownWindow.ShowPopup(new Point(0, Height));
			Invalidate();
		}

		/// <summary>
		/// Whether a click at pt (in the drop-down window) may close it.
		/// </summary>
		protected virtual bool CanHideDropDown(Point pt)
		{
			return true;
		}

		/// <summary>
		/// Puts back what a designer may have set on the drop-down child that the window cannot
		/// host: it is neither docked nor anchored, the window sizes it.
		/// </summary>
		protected virtual void ClearUnwantedProperties()
		{
			Control child = dropDownWindow.ChildControl;
			if (child != null)
			{
				child.Dock = DockStyle.None;
				child.Anchor = AnchorStyles.Top | AnchorStyles.Left;
			}
		}

		private void OnDropDownHiding(PopupEventArgs e)
		{
			if (e.ClickedPoint != Point.Empty && !CanHideDropDown(e.ClickedPoint))
				e.Cancel = true;
		}

		private void OnDropDownHidden(object sender, EventArgs e)
		{
			droppedDown = false;
			Invalidate();
		}
		#endregion

		#region Drawing
		/// <summary>
		/// Makes the box tall enough for its font and its icon.
		/// </summary>
		protected void CalculateItemHeight()
		{
			int height = Font.Height;
			if (imageList != null)
				height = Math.Max(height, imageList.ImageSize.Height);
			Height = height + 6;
		}

		/// <summary>
		/// Draws the icon portion at xPos and moves xPos past it.
		/// </summary>
		protected virtual void DrawIcon(Graphics g, Rectangle bounds, ref int xPos)
		{
			ImageListEx images = ImageList;
			if (images == null || imageIndex < 0 || imageIndex >= images.Count)
				return;
			Size size = images.ImageSize;
			int y = bounds.Top + (bounds.Height - size.Height) / 2;
			if (Enabled)
				images.DrawImage(g, xPos, y, imageIndex);
			else
				DrawUtil.DrawImageDisabled(g, images.GetImage(imageIndex), xPos, y, size.Width, size.Height);
			xPos += size.Width + iconToTextMargin;
		}

		protected override void OnPaint(PaintEventArgs pe)
		{
			Graphics g = pe.Graphics;
			Rectangle rect = ClientRectangle;
			using (Brush brush = new SolidBrush(Enabled ? BackColor : SystemColors.Control))
				g.FillRectangle(brush, rect);

			int arrowWidth = SystemInformation.VerticalScrollBarWidth;
			Rectangle arrowRect = new Rectangle(rect.Right - arrowWidth - 1, rect.Top + 1, arrowWidth, rect.Height - 2);
			ControlPaint.DrawComboButton(g, arrowRect, !Enabled ? ButtonState.Inactive : droppedDown ? ButtonState.Pushed : ButtonState.Normal);

			Rectangle itemRect = Rectangle.FromLTRB(rect.Left + 2, rect.Top + 2, arrowRect.Left - 1, rect.Bottom - 2);
			int xPos = itemRect.Left + 1;
			DrawIcon(g, itemRect, ref xPos);

			Rectangle textRect = Rectangle.FromLTRB(xPos, itemRect.Top, itemRect.Right, itemRect.Bottom);
			Color textColor = !Enabled ? SystemColors.GrayText : ForeColor;
			if (Focused && !droppedDown)
			{
				g.FillRectangle(SystemBrushes.Highlight, textRect);
				textColor = SystemColors.HighlightText;
			}
			TextRenderer.DrawText(g, Text, Font, textRect, textColor,
				TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);

			using (Pen pen = new Pen(!Enabled ? SystemColors.ControlDark : hot || Focused ? SystemColors.Highlight : SystemColors.ControlDark))
				g.DrawRectangle(pen, rect.Left, rect.Top, rect.Width - 1, rect.Height - 1);
		}
		#endregion

		#region Input
		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Button == MouseButtons.Left)
			{
				Focus();
				ToggleDropDown();
			}
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			if (e.KeyCode == Keys.F4 || (e.Alt && e.KeyCode == Keys.Down))
			{
				ToggleDropDown();
				e.Handled = true;
			}
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
			hot = true;
			Invalidate();
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			hot = false;
			Invalidate();
		}

		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus(e);
			Invalidate();
		}

		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus(e);
			Invalidate();
		}

		protected override void OnTextChanged(EventArgs e)
		{
			base.OnTextChanged(e);
			Invalidate();
		}

		protected override void OnFontChanged(EventArgs e)
		{
			base.OnFontChanged(e);
			CalculateItemHeight();
		}

		/// <summary>
		/// Lets a designer hand the control the messages it receives at design time.
		/// </summary>
		internal void PassMsg(ref Message m)
		{
			WndProc(ref m);
		}
		#endregion
	}
}
