/*
 * Owner-drawn list box whose rows each show a main line plus up to NumberOfLines - 1 sub-item
 * lines, each with an optional icon, and a combo-box-style arrow on the selected row that opens a
 * popup menu of that row's sub-items. DrawListBoxItem fills the background, draws icons and text
 * through DrawIcon and DrawTextLine, and stores the arrow's rectangle and row index in fields that
 * the mouse handlers then hit-test. CalculateItemHeight sets the row height from font measurements
 * and the first item, and runs again when fonts, line count or visibility change. Clicking the
 * arrow rebuilds the popup from the row's sub-items, raises BeforePopup and then shows the menu;
 * choosing an entry fires that sub-item's click. A visual-styles theme handle for the arrow is
 * opened lazily, cached, and closed on a theme change or on disposal.
 */
using System;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Threading;
using System.Windows.Forms;
using System.ComponentModel;

using SharpLibrary.Designers;
using SharpLibrary.Collections;
using SharpLibrary.General;
using SharpLibrary.Win32;
using SharpLibrary.Menus;

namespace SharpLibrary.WinControls
{
	[Designer(typeof(OfficeListBoxDesigner))]
	[DefaultProperty("OfficeListBoxItems")]
	public class OfficeListBox : ListBoxEx
	{
		#region Member Variables

		#region Fields

		/// <summary>
		/// Window message sent when the visual style changes; WndProc uses it to drop the cached
		/// theme handle.
		/// </summary>
		private const int WM_THEMECHANGED = 0x031A;

		/// <summary>
		/// Total lines per row, counting the main item line; only values of 1 or more are accepted,
		/// and 1 means no sub-item lines are drawn.
		/// </summary>
		private int numberOfLines = 1;

		private bool drawItemSeparatorLine = true;
		private int itemLeftMargin = 2;
		private int subItemLeftMargin = 2;

		private Color selectionGradientStartColor = Color.Empty;
		private Color selectionGradientEndColor = Color.Empty;
		private Color separatorLineColor = Color.Empty;

		private OfficeListBoxItemCollection officeListBoxItems;

		private Font itemFont;
		private Font subItemFont;
		private ImageListEx subItemImageList;

		/// <summary>
		/// Hit area of the drop-down arrow in client coordinates, set while the selected row is
		/// painted; when empty, Contains is false for every point, so no arrow click is detected.
		/// </summary>
		private Rectangle arrowBounds = Rectangle.Empty;
		/// <summary>
		/// The arrow is as wide as a standard vertical scroll bar.
		/// </summary>
		private int arrowWidth = SystemInformation.VerticalScrollBarWidth;
		/// <summary>
		/// Current look of the arrow (normal, hot or pressed), changed by the mouse handlers and
		/// the popup close handler, which then redraw only the arrow.
		/// </summary>
		private DrawState arrowDrawState;
		/// <summary>
		/// Index of the row that owns arrowBounds, or -1 when no row has an arrow; ProcessMouseDown
		/// uses it to find the item whose sub-items fill the popup.
		/// </summary>
		private int itemWidthArrowIndex = -1;

		/// <summary>
		/// True between a mouse press and the next release or leave; OnMouseMove raises ItemDrag
		/// only while it is set.
		/// </summary>
		private bool mousedown = false;

		/// <summary>
		/// Cached theme handle, opened on first use by GetThemeHandle and reset to zero when the
		/// theme changes.
		/// </summary>
		private IntPtr hTheme = IntPtr.Zero;

		/// <summary>
		/// One menu instance is reused for every popup; OnBeforePopup clears and refills it each
		/// time.
		/// </summary>
		private PopupMenu popupMenu = new PopupMenu();

		#endregion

		#region Events

		private OfficeListBoxPropertyChangeEventHandler propertyChangedEvent;
		/// <summary>
		/// Raised when any of the properties change
		/// </summary>
		[Description("Raised when a OfficeListBoxProperty changes")]
		[Category("OfficeListBox Events")]
		public event OfficeListBoxPropertyChangeEventHandler PropertyChange
		{
			// Lock-free subscribe: the combined delegate is stored only if the field still holds
			// the value read; otherwise the loop retries with the value another thread stored.
			add
			{
				OfficeListBoxPropertyChangeEventHandler handler = propertyChangedEvent;
				OfficeListBoxPropertyChangeEventHandler newHandler;
				do
				{
					newHandler = handler;
					OfficeListBoxPropertyChangeEventHandler handler3 = (OfficeListBoxPropertyChangeEventHandler)Delegate.Combine((Delegate)newHandler, value);
					handler = Interlocked.CompareExchange<OfficeListBoxPropertyChangeEventHandler>(ref this.propertyChangedEvent, handler3, newHandler);
				}
				while (handler != newHandler);
			}
			// Same compare-and-swap retry loop as add, using Delegate.Remove.
			remove
			{
				OfficeListBoxPropertyChangeEventHandler handler = propertyChangedEvent;
				OfficeListBoxPropertyChangeEventHandler newHandler;
				do
				{
					newHandler = handler;
					OfficeListBoxPropertyChangeEventHandler handler3 = (OfficeListBoxPropertyChangeEventHandler)Delegate.Remove((Delegate)newHandler, value);
					handler = Interlocked.CompareExchange<OfficeListBoxPropertyChangeEventHandler>(ref this.propertyChangedEvent, handler3, newHandler);
				}
				while (handler != newHandler);
			}
		}

		private OfficeListBoxBeforePopupEventHandler beforePopUpEvent;
		/// <summary>
		/// Raised when the user clicks the ComboBox like arrow
		/// </summary>
		[Description("Raised when the user clicks the ComboBox like arrow")]
		[Category("OfficeListBox Events")]
		public event OfficeListBoxBeforePopupEventHandler BeforePopup
		{
			// Same compare-and-swap subscribe loop as PropertyChange.
			add
			{
				OfficeListBoxBeforePopupEventHandler handler = beforePopUpEvent;
				OfficeListBoxBeforePopupEventHandler newHandler;
				do
				{
					newHandler = handler;
					OfficeListBoxBeforePopupEventHandler handler3 = (OfficeListBoxBeforePopupEventHandler)Delegate.Combine((Delegate)newHandler, value);
					handler = Interlocked.CompareExchange<OfficeListBoxBeforePopupEventHandler>(ref this.beforePopUpEvent, handler3, newHandler);
				}
				while (handler != newHandler);
			}
			// Same compare-and-swap retry loop, using Delegate.Remove.
			remove
			{
				OfficeListBoxBeforePopupEventHandler handler = beforePopUpEvent;
				OfficeListBoxBeforePopupEventHandler newHandler;
				do
				{
					newHandler = handler;
					OfficeListBoxBeforePopupEventHandler handler3 = (OfficeListBoxBeforePopupEventHandler)Delegate.Remove((Delegate)newHandler, value);
					handler = Interlocked.CompareExchange<OfficeListBoxBeforePopupEventHandler>(ref this.beforePopUpEvent, handler3, newHandler);
				}
				while (handler != newHandler);
			}
		}

		private OfficeListBoxItemDragHandler itemDragEvent;
		/// <summary>
		/// Raised when an OfficeListBoxItem is being dragged
		/// </summary>
		[Description("Raised when an OfficeListBoxItem is being dragged")]
		[Category("OfficeListBox Events")]
		public event OfficeListBoxItemDragHandler ItemDrag
		{
			// Same compare-and-swap subscribe loop as PropertyChange; the handler returns a bool
			// that OnMouseMove uses to decide whether the drag continues.
			add
			{
				OfficeListBoxItemDragHandler handler = itemDragEvent;
				OfficeListBoxItemDragHandler newHandler;
				do
				{
					newHandler = handler;
					OfficeListBoxItemDragHandler handler3 = (OfficeListBoxItemDragHandler)Delegate.Combine((Delegate)newHandler, value);
					handler = Interlocked.CompareExchange<OfficeListBoxItemDragHandler>(ref this.itemDragEvent, handler3, newHandler);
				}
				while (handler != newHandler);
			}
			// Same compare-and-swap retry loop, using Delegate.Remove.
			remove
			{
				OfficeListBoxItemDragHandler handler = itemDragEvent;
				OfficeListBoxItemDragHandler newHandler;
				do
				{
					newHandler = handler;
					OfficeListBoxItemDragHandler handler3 = (OfficeListBoxItemDragHandler)Delegate.Remove((Delegate)newHandler, value);
					handler = Interlocked.CompareExchange<OfficeListBoxItemDragHandler>(ref this.itemDragEvent, handler3, newHandler);
				}
				while (handler != newHandler);
			}
		}

		#endregion

		#endregion

		#region Constructor

		/// <summary>
		/// The item collection gets this control as its owner before anything else, and the drawing
		/// mode is set to owner-drawn fixed so every row goes through DrawListBoxItem.
		/// </summary>
		public OfficeListBox()
		{
			officeListBoxItems = new OfficeListBoxItemCollection();
			officeListBoxItems.Owner = this;

			itemFont = Control.DefaultFont;
			subItemFont = Control.DefaultFont;

			DrawMode = DrawMode.OwnerDrawFixed;

			this.BorderStyle = BorderStyle.FixedSingle;
			// Integral height is turned off so a partly visible last row is still shown instead of
			// the control shrinking to whole rows.
			this.IntegralHeight = false;
			// With an empty collection this leaves ItemHeight unchanged; OnVisibleChanged computes
			// it again once the control is shown.
			this.CalculateItemHeight();

			popupMenu.Style = PopupMenuStyle.Office2003;
			// Closing the popup returns the arrow to its normal look.
			popupMenu.Close += new EventHandler(this.OnPopupClose);
		}

		#endregion

		#region Overridden

		/// <summary>
		/// The theme handle is released after the base disposal, and only if one was ever opened.
		/// </summary>
		protected override void Dispose (bool disposing)
		{
			base.Dispose (disposing);
			if (hTheme != IntPtr.Zero)
				WindowsAPI.CloseThemeData(hTheme);
		}

		/// <summary>
		/// Recomputes the row height each time the control becomes visible, since items may have
		/// been added after construction.
		/// </summary>
		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged (e);
			if (this.Visible)
				CalculateItemHeight();
		}

		protected override void OnDrawItem(DrawItemEventArgs e)
		{
			DrawListBoxItem(e);
		}

		/// <summary>
		/// Paint order: background, main-line icon and text, sub-item lines, separator line, then
		/// the arrow last so it sits on top; returns at once for an index outside the item
		/// collection.
		/// </summary>
		protected override void DrawListBoxItem(DrawItemEventArgs e)
		{
            if ((officeListBoxItems.Count == 0) ||
            (e.Index == -1) ||
            (e.Index >= officeListBoxItems.Count))
				return;

            Graphics graphics = e.Graphics;
            Rectangle bounds = e.Bounds;

            // The selected bit is tested with a mask because State can combine several flags.
            bool selected = ((e.State & DrawItemState.Selected) > 0);
            OfficeListBoxItem item = officeListBoxItems[e.Index];

            bool drawArrowButton = false;

            // The arrow hit area and its item index are reset when the entry that owns them is
            // repainted and set again only when the selected entry is painted. This way mouse
            // handling never uses the arrow of an entry that is no longer selected.
            if (e.Index == this.itemWidthArrowIndex)
            {
                this.arrowBounds = Rectangle.Empty;
                this.itemWidthArrowIndex = -1;
            }

            // Selected rows get the arrow only when the control is enabled; a selected row in a
            // disabled control falls through to the plain branch below.
            if (selected && Enabled)
            {
                drawArrowButton = true;

                bool drawSelectionBorder = false;

                if (SelectionGradientStartColor != Color.Empty &&
                SelectionGradientEndColor != Color.Empty)
                {
                    drawSelectionBorder = true;

                    Color gradientStartColor = SelectionGradientStartColor;
                    Color gradientEndColor = SelectionGradientEndColor;

                    // Without focus both gradient colors are lightened so the selection looks
                    // inactive.
                    if (!this.ContainsFocus)
                    {
                        gradientStartColor = ControlPaint.LightLight(gradientStartColor);
                        gradientEndColor = ControlPaint.LightLight(gradientEndColor);
                    }

                    using (Brush gradientBrush = new LinearGradientBrush(bounds, gradientStartColor, gradientEndColor, LinearGradientMode.Vertical))
                        graphics.FillRectangle(gradientBrush, bounds.Left, bounds.Top, bounds.Width - 1, bounds.Height - 1);
                }
                else
                {
                    Color backColor = this.SelectedItemBackColor;

                    if (!this.ContainsFocus)
                        backColor = ColorUtil.VSNetControlColor;

                    using (Brush backBrush = new SolidBrush(backColor))
                        graphics.FillRectangle(backBrush, bounds.Left, bounds.Top, bounds.Width, bounds.Height);
                }

                // A border is drawn when the control has focus or a gradient fill was used; the
                // inset of one pixel keeps the right and bottom edges inside the row.
                if (this.ContainsFocus || drawSelectionBorder)
                {
                    Color borderColor = this.SelectedItemBorderColor;

                    using (Pen borderPen = new Pen(borderColor))
                        graphics.DrawRectangle(borderPen, bounds.Left, bounds.Top, bounds.Width - 1, bounds.Height - 1);
                }
            }
            else
            {
                // A per-item back color replaces the control's back color unless it is Empty or
                // Transparent.
                Color backColor = this.BackColor;

                if (item.BackColor != Color.Empty && item.BackColor != Color.Transparent)
                    backColor = item.BackColor;

                // Reached only for a selected row in a disabled control.
                if (selected)
                    backColor = ColorUtil.VSNetControlColor;

                using (Brush backBrush = new SolidBrush(backColor))
                    graphics.FillRectangle(backBrush, bounds.Left, bounds.Top, bounds.Width, bounds.Height);
            }

            if ((officeListBoxItems.Count > 0) ||
            (this.DataSource != null))
            {
                int imageIndex = item.ImageIndex;
                string itemText = item.Text;

                int localLeftMargin = bounds.Left + this.itemLeftMargin;
                // The main line height is measured again here and may be shorter than the row; the
                // sub-item lines take the space below it.
                int lineHeight = this.GetListBoxItemHeight();
                int itemTop = bounds.Top;

                if (this.ImageList != null)
                {
                    // Centers the icon vertically in the main line, e.g. a line of 20 pixels and
                    // 16-pixel images give an offset of (20 - 16) / 2 = 2.
                    if (this.ImageList.Images.Count > 0 || this.ImageList.Count > 0)
                        itemTop = itemTop + (lineHeight - this.ImageList.ImageSize.Height) / 2;
                }

                // DrawIcon returns through localLeftMargin where the text starts: after the image
                // width plus IconToTextMargin when the list has images, else just the item margin.
                this.DrawIcon(graphics, bounds, imageIndex, itemTop, out localLeftMargin, lineHeight, this.ImageList, this.itemLeftMargin);

                // Text is centered on the main line using the item font's height.
                itemTop = bounds.Top + (lineHeight - this.itemFont.Height) / 2;

                this.DrawTextLine(graphics, itemTop, itemText, item.TextColor, bounds, this.itemFont, lineHeight, localLeftMargin, selected);

                int subItemHeight = this.GetListBoxSubItemHeight(item);

                // Sub-item lines start directly below the main line and each advances by the
                // sub-item height.
                itemTop = bounds.Top + lineHeight;
                localLeftMargin = bounds.Left + this.subItemLeftMargin;

                // Draws NumberOfLines - 1 sub-lines and stops early when the item has fewer
                // sub-items, e.g. 3 lines with one sub-item draws one sub-line.
                for (int i = 0; i < this.numberOfLines - 1; i++)
                {
                    if (i >= item.SubItems.Count)
                        break;

                    OfficeListBoxSubItem sItem = item.SubItems[i];

                    imageIndex = sItem.ImageIndex;

                    // A sub-item with image index -1 draws no icon and keeps the left margin from
                    // before, which may still include the previous sub-item's icon offset.
                    if (imageIndex != -1)
                    {
                        int subItemTop = itemTop;

                        if (this.subItemImageList != null && this.subItemImageList.Count > 0)
                            subItemTop = subItemTop + (subItemHeight - this.subItemImageList.ImageSize.Height) / 2;

                        this.DrawIcon(graphics, bounds, imageIndex, subItemTop, out localLeftMargin, subItemHeight, this.subItemImageList, this.subItemLeftMargin);
                    }

                    int textTop = itemTop + (subItemHeight - this.subItemFont.Height) / 2;
                    this.DrawTextLine(graphics, textTop + this.TextTopMargin, sItem.Text, sItem.TextColor, bounds, this.subItemFont, subItemHeight, localLeftMargin, selected);
                    itemTop += subItemHeight;
                }
            }

            // The separator is a one-pixel line on the row's bottom pixel row, skipped for
            // selected rows so it does not cut through the selection.
            if ((this.drawItemSeparatorLine) && (!selected))
            {
                using (Pen borderPen = new Pen(this.SeparatorLineColor))
                    graphics.DrawLine(borderPen, e.Bounds.Left, e.Bounds.Bottom - 1, e.Bounds.Right - 1, e.Bounds.Bottom - 1);
            }

            if (drawArrowButton)
            {
                // Records which row owns the arrow so a later click knows which item's sub-items
                // to list.
                this.itemWidthArrowIndex = e.Index;

                // Opens or reuses the cached theme handle; this local shadows the field of the
                // same name.
                IntPtr hTheme = this.GetThemeHandle();

                // Places the arrow at the row's right edge, inset one pixel top and bottom; e.g.
                // Right 200, Top 40, Height 36 and width 17 give X 182, Y 41, size 17 by 34.
                this.arrowBounds = new Rectangle(e.Bounds.Right - this.arrowWidth - 1, e.Bounds.Top + 1, arrowWidth, e.Bounds.Height - 2);
                this.DrawDropDownArrow(graphics, hTheme);
            }
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			mousedown = false;
		}

		/// <summary>
		/// While a press is active and ItemDrag has subscribers, the event is raised for the row
		/// under the pointer; hover handling of the arrow runs only if no drag is reported.
		/// </summary>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove (e);

			bool sendMouse = false;

			if (itemDragEvent != null && mousedown)
			{
				int index = this.IndexFromPoint(e.X,e.Y);
				// 65535 is the ListBox.NoMatches value returned when no row lies under the point;
				// drags are not raised at design time.
				if( !this.DesignMode && index >= 0 && index != 65535)
				{
					sendMouse = itemDragEvent(this,this.officeListBoxItems[index]);
					// something messed up now you must restart the drag process
					if (!sendMouse)
						mousedown = false; 
				}
			}

			if (!sendMouse)
				this.ProcessMouseMove(new Point(e.X,e.Y));
		}

		/// <summary>
		/// Ends any press and passes Point.Empty, the origin, so the arrow leaves the hot state
		/// unless it covers that point.
		/// </summary>
		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave (e);
			mousedown = false;
			this.ProcessMouseMove(Point.Empty);
		}

		/// <summary>
		/// The base handler runs first, then the press is recorded and the arrow is hit-tested.
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown (e);
			mousedown = true;
			this.ProcessMouseDown(new Point(e.X,e.Y));
		}

		/// <summary>
		/// The message is handled by the base first; on a theme change the cached handle is closed
		/// and zeroed so GetThemeHandle opens a fresh one on the next paint.
		/// </summary>
		protected override void WndProc(ref Message m)
		{
			base.WndProc (ref m);

			switch (m.Msg)
			{
				case WM_THEMECHANGED:
					if (hTheme != IntPtr.Zero)
					{
						WindowsAPI.CloseThemeData(hTheme);
						hTheme = IntPtr.Zero;
					}
					break;
			}
		}

		/// <summary>
		/// Rebuilds the popup from the item's sub-items, storing each sub-item in the menu item's
		/// Tag for OnMenuItemClicked, then raises BeforePopup so handlers can change or show the
		/// menu themselves.
		/// </summary>
		protected virtual void OnBeforePopup(OfficeListBoxItem item)
		{
			popupMenu.MenuItems.Clear();

			for (int i=0; i<item.SubItems.Count; i++)
			{
				PopupMenuItem menuItem = new PopupMenuItem(item.SubItems[i].Text);
				menuItem.ImageIndex = item.SubItems[i].ImageIndex;
				popupMenu.MenuItems.Add(menuItem);
				// The sub-item image list is set on the menu only when there is at least one
				// sub-item.
				popupMenu.ImageList = this.subItemImageList;
				menuItem.Click += new EventHandler(this.OnMenuItemClicked);
				menuItem.Tag = item.SubItems[i];
			}

			if(this.beforePopUpEvent != null)
				this.beforePopUpEvent(this,item,popupMenu,arrowBounds);

			// Shows the menu only if a BeforePopup handler has not already shown it.
			if (!popupMenu.IsShowing())
			{
				Point pt = new Point(this.arrowBounds.Right, this.arrowBounds.Bottom);
				// Places the menu below the arrow, shifted left by its width minus 5; e.g. arrow
				// Right 199 and width 120 give X 84.
				pt = new Point(pt.X - popupMenu.Width + 5, pt.Y);
				popupMenu.Show(this,pt);
			}		
		}

		/// <summary>
		/// Listeners are notified first, then the whole control is repainted so the new value
		/// shows.
		/// </summary>
		protected virtual void OnPropertyChanged(OfficeListBoxProperty property)
		{
			if(this.propertyChangedEvent != null)
				this.propertyChangedEvent(this,property);
			this.Invalidate();
		}

		#endregion

		#region Overridden Properties

		[DefaultValue(DrawMode.OwnerDrawFixed)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public new DrawMode DrawMode
		{
			get { return base.DrawMode; }
			// Only OwnerDrawFixed is accepted; any other mode is ignored, since drawing relies on
			// DrawListBoxItem.
			set
			{
				if(value == DrawMode.OwnerDrawFixed)
					base.DrawMode = value;
			}
		}

		[DefaultValue(true)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public new bool IntegralHeight
		{
			get{ return base.IntegralHeight;}
			// Only false is stored; setting true is ignored.
			set{ if(value == false) base.IntegralHeight = value; }
		}
		
		/// <summary>
		/// Lets code in the same assembly reach the underlying ListBox items, which the public
		/// Items property hides.
		/// </summary>
		internal ListBox.ObjectCollection BaseItems
		{
			get { return base.Items; }
		}

		#endregion

		#region Properties

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public new ListBox.ObjectCollection Items
		{
			// Reading this property always throws; items are managed through OfficeListBoxItems.
			get
			{
				throw new Exception("Item collection is not supported./nUse the OfficeListBoxItems collection instead.");
			}
		}

		/// <summary>
		/// Collection of OfficeListBoxItem for the OfficeListBox control
		/// </summary>
		[Category("OfficeListBox Properties")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("Collection of OfficeListBoxItem for the OfficeListBox control")]
		[Editor(typeof(OfficeListBoxItemCollectionEditor), typeof(UITypeEditor))]
		[Localizable(true)]
		public OfficeListBoxItemCollection OfficeListBoxItems
		{
			get {return officeListBoxItems;}
		}

		[Category("OfficeListBox Properties")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public override Font Font
		{
			get { return base.Font; }
			set { base.Font = value; }
		}

		[Category("OfficeListBox Properties")]
		[Description("Font used to draw the text of the OfficeListBoxItems")]
		[Localizable(true)]
		public Font ItemFont
		{
			get { return itemFont; }
			// Null and the current font are ignored; a new font recomputes the row height before
			// listeners are notified.
			set
			{
				if (value != null && (value != itemFont))
				{
					itemFont = value;
					CalculateItemHeight();
					this.OnPropertyChanged(OfficeListBoxProperty.ItemFont);
				}
			}
		}
		/// <summary>
		/// Serialized only when the font differs by reference from Control.DefaultFont.
		/// </summary>
		private bool ShouldSerializeItemFont()
		{
			return (itemFont != Control.DefaultFont);
		}
		private void ResetItemFont()
		{
			this.ItemFont = Control.DefaultFont;
		}

		[Category("OfficeListBox Properties")]
		[Description("Font used to draw the text of the OfficeListBoxSubItems")]
		[Localizable(true)]
		public Font SubItemFont
		{
			get { return subItemFont; }
			// Same rules as ItemFont, but for the sub-item lines.
			set
			{
				if (value != null && (value != subItemFont))
				{
					subItemFont = value;
					CalculateItemHeight();
					this.OnPropertyChanged(OfficeListBoxProperty.SubItemFont);
				}
			}
		}
		private bool ShouldSerializeSubItemFont()
		{
			return (subItemFont != Control.DefaultFont);
		}
		private void ResetSubItemFont()
		{
			this.SubItemFont = Control.DefaultFont;
		}

		[Category("OfficeListBox Properties")]
		[Description("Draws a line that between OfficeBoxListBoxItem objects")]
		[DefaultValue(true)]
		[Localizable(true)]
		public bool DrawItemSeparatorLine
		{
			get { return drawItemSeparatorLine; }
			// Changing this does not recompute ItemHeight; CalculateItemHeight reads the flag only
			// on its next run.
			set 
			{ 
				if (drawItemSeparatorLine != value)
				{
					drawItemSeparatorLine = value; 
					this.OnPropertyChanged(OfficeListBoxProperty.DrawItemSeparatorLine);
				}
			}
		}
		
		[Category("OfficeListBox Properties")]
		[Description("The color used to paint the separator line")]
		[Localizable(true)]
		public Color SeparatorLineColor
		{
			// An unset color reads as black.
			get
			{
				if (separatorLineColor == Color.Empty)
					return Color.Black;
				
				return separatorLineColor; 
			}
			set
			{
				if (separatorLineColor != value)
				{
					separatorLineColor = value;
					this.OnPropertyChanged(OfficeListBoxProperty.SeparatorLineColor);
				}
			}
		}
		private bool ShouldSerializeSeparatorLineColor()
		{
			return separatorLineColor != Color.Empty;
		}
		/// <summary>
		/// Restores Empty so the getter's black default applies.
		/// </summary>
		private void ResetGradientSeparatorLineColo()
		{
			this.SeparatorLineColor = Color.Empty;
		}
		
		[Category("OfficeListBox Properties")]
		[Description("The start color for the selection gradient when the item is using a gradient background")]
		[Localizable(true)]
		public Color SelectionGradientStartColor
		{
			// An unset color reads as a lightened form of the normal Office 2003 button gradient
			// start color.
			get 
			{ 
				if (selectionGradientStartColor == Color.Empty)
				{
					return ControlPaint.LightLight(ColorUtil.GetOffice2003ButtonGradientStartColor(DrawState.Normal));
				}

				return selectionGradientStartColor; 
			}
			set
			{
				if (selectionGradientStartColor != value)
				{
					selectionGradientStartColor = value;
					this.OnPropertyChanged(OfficeListBoxProperty.SelectionGradientStartColor);
				}
			}
		}
		private bool ShouldSerializeSelectionGradientStartColor()
		{
			return selectionGradientStartColor != Color.Empty;
		}
		private void ResetGradientSelectionStartColor()
		{
			this.SelectionGradientStartColor = Color.Empty;
		}
		
		[Category("OfficeListBox Properties")]
		[Description("The start color for the selection gradient when the item is using a gradient background")]
		[Localizable(true)]
		public Color SelectionGradientEndColor
		{
			// An unset color reads as a lightened form of the normal Office 2003 button gradient
			// end color.
			get 
			{ 
				if (selectionGradientEndColor == Color.Empty)
				{
					return ControlPaint.LightLight(ColorUtil.GetOffice2003ButtonGradientEndColor(DrawState.Normal));
				}

				return selectionGradientEndColor; 
			}
			set
			{
				if (selectionGradientEndColor != value)
				{
					selectionGradientEndColor = value;
					this.OnPropertyChanged(OfficeListBoxProperty.SelectionGradientEndColor);
				}
			}
		}
		private bool ShouldSerializeSelectionGradientEndColor()
		{
			return selectionGradientEndColor != Color.Empty;
		}
		private void ResetSelectionGradientEndColor()
		{
			this.SelectionGradientEndColor = Color.Empty;
		}

		[Category("OfficeListBox Properties")]
		[Description("The number of lines drawn for each item in the OfficeListBox")]
		[DefaultValue(1)]
		[Localizable(true)]
		public int NumberOfLines
		{
			get { return numberOfLines; }
			// Values below 1 are ignored; an accepted value recomputes the row height.
			set 
			{ 
				if (numberOfLines != value)
				{
					if (value >= 1)
					{
						numberOfLines = value; 
						this.CalculateItemHeight();
						this.OnPropertyChanged(OfficeListBoxProperty.NumberOfLines);
					}
				}
			}
		}

		[Category("OfficeListBox Properties")]
		[Description("The left margin used to start drawing the OfficeListBoxItems")]
		[DefaultValue(2)]
		[Localizable(true)]
		public int ItemLeftMargin
		{
			get 
			{ 
				return itemLeftMargin;
			}
			// Negative values and the current value are ignored; the change only repaints and does
			// not alter ItemHeight.
			set 
			{ 
				if (itemLeftMargin != value && value >= 0)
				{
					itemLeftMargin = value;
					this.OnPropertyChanged(OfficeListBoxProperty.ItemLeftMargin);
				}
			}
		}

		[DefaultValue(null)]
		[Localizable(true)]
		[Description("The PopupMenu use for the OfficeListBoxSubIems")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Category("OfficeListBox Properties")]
		public PopupMenu PoupMenu
		{
			get { return this.popupMenu; }
		}
 
		[Category("OfficeListBox Properties")]
		[Description("The left margin used to start drawing the OfficeListBoxSubItems")]
		[DefaultValue(2)]
		[Localizable(true)]
		public int SubItemLeftMargin
		{
			get { return subItemLeftMargin; }
			set
			{
				// Negative values and the current value are ignored; the change only repaints.
				if(subItemLeftMargin != value && value >= 0)
				{
					subItemLeftMargin = value;
					this.OnPropertyChanged(OfficeListBoxProperty.SubItemLeftMargin);
				}
			}
		}

		[Category("OfficeListBox Properties")]
		[Description("The ImageList used for the OfficeListBoxSubItems")]
		[DefaultValue(null)]
		[Localizable(true)]
		public ImageListEx SubItemImageList
		{
			get { return subItemImageList; }
			set
			{
				// Sets the images for sub-item lines and popup entries; sub-item heights change
				// only when CalculateItemHeight next runs.
				if(subItemImageList != value)
				{
					subItemImageList = value;
					this.OnPropertyChanged(OfficeListBoxProperty.SubItemImageList);
				}
			}
		}

		[Category("OfficeListBox Properties")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public override int IconLeftMargin
		{
			get { return base.IconLeftMargin; }
			set { base.IconLeftMargin = value; }
		}

		[Category("OfficeListBox Properties")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public override int TextLeftMargin
		{
			get { return base.TextLeftMargin; }
			set { base.TextLeftMargin = value; }
		}

		#endregion

		#region Methods

		#region Private Methods

		/// <summary>
		/// A nonzero theme handle draws the themed combo box arrow in its current state; otherwise
		/// a bordered box with a down-arrow glyph is drawn in the selection border color.
		/// </summary>
		private void DrawDropDownArrow(Graphics g, IntPtr hTheme)
		{
			if (hTheme != IntPtr.Zero)
				UxTheme.DrawThemedComboBoxArrow(hTheme,g,this.arrowBounds,this.arrowDrawState);
			else
			{
				using (Pen penButtonOrange = new Pen(this.SelectedItemBorderColor))
					g.DrawRectangle(penButtonOrange, this.arrowBounds.Left, this.arrowBounds.Top, this.arrowBounds.Width - 1, this.arrowBounds.Height - 1);

				using (Brush arrowBrush = new SolidBrush(this.SelectedItemBorderColor))
					DrawUtil.DrawArrowGlyph(g, this.arrowBounds, ArrowGlyph.Down, arrowBrush);
			}
		}

		/// <summary>
		/// Draws the image only when the index is below the list's count; disabled controls get a
		/// half-faded image. The text offset is added whenever the list has images, so rows line up
		/// even when one image is not drawn.
		/// </summary>
		private void DrawIcon(Graphics g, Rectangle bounds, int imageIndex, int itemTop, out int localLeftMargin, int lineHeight, ImageListEx targetImageList, int itemMargin)
		{
			#region Draws Image

			localLeftMargin = bounds.Left + itemMargin;

			if (targetImageList != null && targetImageList.Count > 0)
			{
				if (imageIndex < targetImageList.Count)
				{
					if (this.Enabled)
						targetImageList.DrawImage(g, localLeftMargin, itemTop, imageIndex);
					else
						DrawUtil.DrawFadedImage(g,targetImageList.GetImage(imageIndex),localLeftMargin, itemTop, 0.50);
				}

				localLeftMargin += targetImageList.ImageSize.Width + IconToTextMargin;
			}

			#endregion
		}

		/// <summary>
		/// Color precedence: the item's own color, then the selected-item color for selected rows,
		/// and the disabled color wins over both.
		/// </summary>
		private void DrawTextLine(Graphics g, int top, string itemText, Color itemTextColor, Rectangle bounds, Font itemFont, int lineHeight, int leftMargin, bool selected)
		{
			Color textColor = itemTextColor;
            if (selected)
                textColor = SelectedItemForeColor;

            if (!this.Enabled)
                textColor = SystemColors.ControlDark;
            
            using(Brush textBrush = new SolidBrush(textColor))
            {
                if (this.Enabled)
                    g.DrawString(itemText, itemFont, textBrush, new Point(leftMargin, top));
                else
					g.DrawString(itemText, itemFont, textBrush, new Point(leftMargin, top));
            }
		}

		/// <summary>
		/// Row height = main line height + sub-item height × (NumberOfLines - 1) + 1 pixel for the
		/// separator, based only on the first item and only if it has sub-items; e.g. 20 + 16 × 2 +
		/// 1 = 53. With no items ItemHeight is left as is.
		/// </summary>
		private void CalculateItemHeight()
		{
			if (officeListBoxItems.Count > 0)
			{
				base.ItemHeight = this.GetListBoxItemHeight();
				OfficeListBoxItem item = officeListBoxItems[0];

				if (item.SubItems.Count > 0)
				{
					int subItemHeight = this.GetListBoxSubItemHeight(item);
					base.ItemHeight += (subItemHeight * (this.numberOfLines - 1));

					if (drawItemSeparatorLine)
						base.ItemHeight += 1; //-- one pixel for the separator line
				}
			}
		}

		/// <summary>
		/// Requires at least one item, since it reads item 0; both callers check the count first.
		/// Measures a fixed sample string with ItemFont on a Graphics made from the window handle.
		/// </summary>
		private int GetListBoxItemHeight()
		{
			string sampleText = "Sample Text";
			Graphics g = Graphics.FromHwnd(this.Handle);
            OfficeListBoxItem item = officeListBoxItems[0];

            SizeF fontSize = g.MeasureString(sampleText, this.itemFont);

			int odd = 0;
			
			// -- round to the next even number in order to keep the height devisible by 2
			int height = (int) System.Math.Round(fontSize.Height);

			// The image height counts only when the image list has images and the first item uses
			// one.
			if (ImageList != null && ImageList.Count > 0 && item.ImageIndex != -1)
				height = Math.Max(height, ImageList.ImageSize.Height);

			// An odd height gets one extra pixel, e.g. 15 becomes 16, before the top and bottom
			// text margins are added.
			if (height%2 != 0)
				odd = 1;

			g.Dispose();
			return height + this.TextTopMargin + this.TextBottomMargin + odd;
		}

		/// <summary>
		/// Works like GetListBoxItemHeight for sub-lines, using SubItemFont and the sub-item image
		/// list. The item passed in may have no sub-items.
		/// </summary>
		private int GetListBoxSubItemHeight(OfficeListBoxItem item)
		{
			// Measures the same sample string with SubItemFont; the passed item is not read.
			string sampleText = "Sample Text";
			Graphics g = Graphics.FromHwnd(this.Handle);
            int height = 0;

            SizeF fontSize = g.MeasureString(sampleText, this.subItemFont);

			int odd = 0;
			
			// -- round to the next even number in order to keep the height devisible by 2
			int sampletTextHeight = (int) System.Math.Round(fontSize.Height);

			// The sub-item image height counts whenever the sub-item image list has images,
			// whatever a sub-item's image index.
			if (subItemImageList != null && subItemImageList.Count > 0)
				sampletTextHeight = Math.Max(sampletTextHeight, subItemImageList.ImageSize.Height);

			// As in GetListBoxItemHeight, an odd height is made even before the text margins are
			// added.
			if (sampletTextHeight%2 != 0)
				odd = 1;

			height = sampletTextHeight + (this.TextTopMargin + this.TextBottomMargin) + odd;

			g.Dispose();

			return height;
		}

		/// <summary>
		/// Returns the cached handle if one is open; otherwise opens the ComboBox theme class only
		/// when XP visual styles are enabled, so it may still return zero.
		/// </summary>
		private IntPtr GetThemeHandle()
		{
			if(hTheme != IntPtr.Zero)
				return this.hTheme;
			
			if(WindowsAPI.IsWindowsXPThemeEnabled())
				this.hTheme = WindowsAPI.OpenThemeData(this.Handle ,"ComboBox");

			return this.hTheme;
		}

		/// <summary>
		/// Does nothing while the popup is open so the pressed look stays; otherwise switches
		/// between hot and normal only when the state changes and redraws just the arrow.
		/// </summary>
		private void ProcessMouseMove(Point pt)
		{
			if(popupMenu.IsShowing())
				return;
			
			if(this.arrowBounds.Contains(pt.X,pt.Y) && this.arrowDrawState != DrawState.Hot)
			{
				this.arrowDrawState = DrawState.Hot;
				// Uses the cached theme field, so before a paint has opened the handle the plain
				// arrow is drawn.
				using(Graphics g = Graphics.FromHwnd(this.Handle))
					this.DrawDropDownArrow(g, hTheme);
			}
			else if(!this.arrowBounds.Contains(pt.X,pt.Y) && this.arrowDrawState != DrawState.Normal)
			{
				this.arrowDrawState = DrawState.Normal;
				using(Graphics g = Graphics.FromHwnd(this.Handle))
					this.DrawDropDownArrow(g, hTheme);
			}
		}

		/// <summary>
		/// A press inside the arrow shows the pressed look and, unless the popup is already open,
		/// opens it for the row recorded by the last paint.
		/// </summary>
		private void ProcessMouseDown(Point pt)
		{
			if(this.arrowBounds.Contains(pt.X,pt.Y) && this.arrowDrawState != DrawState.Pressed)
			{
				this.arrowDrawState = DrawState.Pressed;
				using(Graphics g = Graphics.FromHwnd(this.Handle))
					this.DrawDropDownArrow(g, hTheme);

				// The index guard covers rows removed after the arrow was painted.
				if (this.itemWidthArrowIndex < this.officeListBoxItems.Count)
				{
					if(!popupMenu.IsShowing())
					{
						OfficeListBoxItem item = (OfficeListBoxItem) this.officeListBoxItems[this.itemWidthArrowIndex];
						this.OnBeforePopup(item);
					}
				}
			}
		}

		#endregion

		#region Event Handlers

		/// <summary>
		/// Returns the arrow to its normal look once the menu closes and redraws just the arrow.
		/// </summary>
		private void OnPopupClose(object sender,EventArgs e)
		{
			this.arrowDrawState = DrawState.Normal;
			using(Graphics g = Graphics.FromHwnd(this.Handle))
				this.DrawDropDownArrow(g, hTheme);
		}

		/// <summary>
		/// Each menu entry's Tag holds the sub-item set in OnBeforePopup, so the click is passed on
		/// to that sub-item.
		/// </summary>
		private void OnMenuItemClicked (object sender, EventArgs e)
		{
			PopupMenuItem item = (PopupMenuItem) sender;
			OfficeListBoxSubItem subItem = (OfficeListBoxSubItem) item.Tag;
			subItem.FireClick();
		}

		#endregion

		#endregion
	}
}
