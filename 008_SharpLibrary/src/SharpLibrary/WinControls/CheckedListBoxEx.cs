using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Reflection;
using System.Resources;
using System.Collections;
using System.Data;
using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The System.Windows.Forms.CheckedListBox has a serious bug:  no double-buffering
	/// This means the listbox flickers when it gets a paint message.  Overriding paint
	/// doesn't work because the listbox uses DefWndProc to handle paint messages.
	/// I've also added the ability to select custom check boxes and icons for the items
	/// </summary>
	[ToolboxBitmap(typeof(CheckedListBoxEx), "CheckedListBoxEx.bmp")]

	public class CheckedListBoxEx : CheckedListBox
	{
		// required constants 
        const int CHECK_BOX_GAP = 2;
        const int CHECK_BOX_HEIGHT = 16;
        const int CHECK_BOX_WIDTH = 16;

		// message handlers
		[Category("CheckedListBoxEx Events")]
		[Description("Raised when a CheckedListBoxExProperty changes")]
		public event CheckedListBoxExPropertyChangeEventHandler PropertyChange;
                  	
		// the default image list for the checkboxes
		private static ImageList defaultImageList;
		private bool useXPThemedCheckBoxes;

		// controls the customized image list for checkboxes
		private ImageListEx imageList;

		// Controls the selection appearence
		private EnhancedSelection enhancedSelection;
		private ImageListEx iconImageList; 
		
		// A hashTable that matches items with custom icon indexes
		internal  Hashtable iconIndexHashTable;

		// THEME support
		private IntPtr hTheme = IntPtr.Zero;
		private Color selectedItemColor = Color.Empty;
		private Color selectedItemBorderColor = Color.Empty;

		// create the static imagelist for drawing checkboxes
		static CheckedListBoxEx()
		{	
			// The default check-box strip is loaded once and shared by every instance.
			CheckedListBoxEx.InitializeCheckBoxesImageList();
		}

		// Initializes a new instance of the <see cref="CheckedListBoxEx"/> class.
		public CheckedListBoxEx()
		{
			iconIndexHashTable = new Hashtable();
		}
		
		// closes the theme handle
		~CheckedListBoxEx()
		{
			// The theme handle is opened lazily while drawing, so it is closed here only when one
			// was opened.
			if(hTheme != IntPtr.Zero)
				UxTheme.CloseThemeData(hTheme);
		}

		//===========================================================
		// Overrides
		//===========================================================

		//-----------------------------------------------------------
		#region overrides
		// Draws an item in a <see cref="CheckedListBoxEx"/>. 
		protected override void OnDrawItem(DrawItemEventArgs e) 
		{
			base.OnDrawItem(e);
			DrawCheckedListBoxItem(e);
		}

		// processes <see cref="Message"/>s that arrive at the <see cref="CheckedListBoxEx"/>.
		protected override void WndProc(ref Message message)
		{
			// Messages are ignored while the window object is not valid.
			if(DrawUtil.IsValidWindowObject(this) == false)
				return;

			// WM_PAINT never reaches the base directly, because the base would draw straight to
			// the screen and flicker. PaintDoubleBufferedList hands it a bitmap to draw on
			// instead.
			if(message.Msg == WindowsAPI.WM_PAINT)
			{
				this.PaintDoubleBufferedList(ref message);
				return;
			}
			base.WndProc(ref message);
			switch(message.Msg)
			{
				// The cached theme handle is dropped after a theme change. DrawXPThemedCheckBoxes
				// reopens it on the next themed draw.
				case WindowsAPI.WM_THEMECHANGED:
					if(hTheme != IntPtr.Zero)
					{
						UxTheme.CloseThemeData(hTheme);
						hTheme = IntPtr.Zero;
					}
					break;
			}
		}
		#endregion
		//-----------------------------------------------------------

		//===========================================================
		// Methods
		//===========================================================


		//-----------------------------------------------------------
		#region methods
		/// <summary>
		/// Raises the PropertyChanged event and 
		/// causes the control to get repainted 
		/// </summary>
		protected virtual void OnPropertyChanged(CheckedListBoxExProperty property)
		{
			if(PropertyChange != null)
				PropertyChange(this, property);
			// The control is repainted after the event handlers run, so a handler's own changes
			// are also drawn.
			this.Invalidate();
		}
		#endregion
		//-----------------------------------------------------------

		//===========================================================
		// Object's Properties
		//===========================================================

		//-----------------------------------------------------------
		#region properties
		/// <summary>
		/// property accessor/modificator for the IconImageList property
		/// </summary>
		[Category("CheckedListBoxEx Properties")]
		[Localizable(true)]
		[Description("The ImageList that contains the images for the items in the CheckedListBoxEx class")]
		[DefaultValue(null)]
		public ImageListEx IconImageList
		{
			set { 
				if(iconImageList != value)
				{
					iconImageList = value;
					OnPropertyChanged(CheckedListBoxExProperty.IconImageList);
				}
			}
			get { return this.iconImageList; }
		}

		/// <summary>
		/// property accessor/modificator for the EnhancedSelection property
		/// </summary>
		[Localizable(true)]
		[Description("The EnhancedSelection object use to draw the currently selected item.")]
		[DefaultValue(null)]
		[Category("CheckedListBoxEx Properties")]
		public EnhancedSelection EnhancedSelection
		{
			set { 
				if(enhancedSelection != value)
				{
					enhancedSelection = value;
					OnPropertyChanged(CheckedListBoxExProperty.EnhancedSelection);
				}
			}
			get { return this.enhancedSelection; }
		}
		/// <summary>
		/// Gets or sets the use XP themed check boxes.
		/// </summary>
		/// <value>The use XP themed check boxes.</value>
		[Category("CheckedListBoxEx Properties")]
		[Localizable(true)]
		[DefaultValue(false)]
		[Description("Flag that signals to use the current XP Theme to draw the check boxes")]
		public bool UseXPThemedCheckBoxes
		{
			set { 
				if(useXPThemedCheckBoxes != value)
				{
					useXPThemedCheckBoxes = value;
					OnPropertyChanged(CheckedListBoxExProperty.UseXPThemedCheckBoxes);
				}
			}
			get { return this.useXPThemedCheckBoxes; }
		}
		/// <summary>
		/// property accessor/modificator for the ImageList property
		/// </summary>
		[Localizable(true)]
		[Description("A ImageList that allows the user to customize the check boxes for the CheckedListBoxEx")]
		[DefaultValue(null)]
		[Category("CheckedListBoxEx Properties")]
		public ImageListEx ImageList 
		{
			// Unlike the other setters, this one raises the change event and repaints even when
			// the same list is assigned again.
			set { 
					this.imageList = value;
					OnPropertyChanged(CheckedListBoxExProperty.ImageList);
			}
			get { 
				return this.imageList ; }
		}

		/// <summary>
		/// property accessor/modificator for the SelectedItemColor property
		/// </summary>
		[Description("Color to draw selected items")]
		[Localizable(true)]
		[Category("CheckedListBoxEx Properties")]
		public Color SelectedItemColor 
		{
			set { 
				if(selectedItemColor != value)
				{
					selectedItemColor = value;
					OnPropertyChanged(CheckedListBoxExProperty.SelectedItemColor);
				}
			}
			get
			{
				// Color.Empty means unset, and the getter falls back to the default selection
				// color. ShouldSerialize keeps the unset value out of designer code.
				if(selectedItemColor == Color.Empty)
					return ColorUtil.VSNetSelectionColor;
				return selectedItemColor;
			}
		}
		private bool ShouldSerializeSelectedItemColor()
		{
			return selectedItemColor != Color.Empty;
		}
		private void ResetSelectedItemColor()
		{
			// Reset stores the fallback color itself, so the field is no longer Empty afterwards.
			SelectedItemColor = ColorUtil.VSNetSelectionColor;
		}
		/// <summary>
		/// property accessor/modificator for the SelectedItemBorderColor property
		/// </summary>
		[Category("CheckedListBoxEx Properties")]
		[Localizable(true)]
		[Description(" Color to draw selected items border color")]
		public Color SelectedItemBorderColor 
		{
			set { 
					if(selectedItemBorderColor != value)
					{
						selectedItemBorderColor = value;
						OnPropertyChanged(CheckedListBoxExProperty.SelectedItemBorderColor);
					}
				}
			get
			{
				if(selectedItemBorderColor == Color.Empty)
					return ColorUtil.SystemColorsHighlight;
				return selectedItemBorderColor;
			}
		}
		private bool ShouldSerializeSelectedItemBorderColor()
		{
			return selectedItemBorderColor != Color.Empty;
		}
		private void ResetSelectedItemBorderColor()
		{
			SelectedItemBorderColor = ColorUtil.SystemColorsHighlight;
		}
		#endregion
		//-----------------------------------------------------------

		//===========================================================
		// Public Methods
		//===========================================================

		//-----------------------------------------------------------
		#region public methods
		/// <summary>
		/// Assigns a custom icon to an item in the ListBox
		/// </summary>
		/// <param name="iconIndex"></param>
		/// <param name="item"></param>
		public void SetItemIconIndex(int iconIndex, object item)
		{
			// Hashtable keys cannot be null, so a null item is rejected up front.
			if(item == null) throw new Exception("Invalid parameter");
			// if we're assigned -1, we remove the icon
			if(iconIndex == -1)
				this.iconIndexHashTable.Remove(item);
			else
			{
				// Any old entry is removed first because Hashtable.Add throws on a duplicate key.
				this.iconIndexHashTable.Remove(item);
				this.iconIndexHashTable.Add(item, iconIndex);
			}
		}

		#endregion


		//===========================================================
		// Protected Methods
		//===========================================================
		
		//-----------------------------------------------------------
		#region Private Methods

		/// <summary>
		/// Initializes the check boxes image list.
		/// </summary>
		protected static void InitializeCheckBoxesImageList()
		{
			if(defaultImageList == null)
			{
				// create a new imagelist for the checkboxes
				defaultImageList = new ImageList();
				// set the image size for the checkboxes
				defaultImageList.ImageSize = new Size(16,16);
				// get the assembly
				Assembly assembly = Assembly.GetExecutingAssembly();
				// create a  resource manager for the appropriate assembly
				ResourceManager rm = new ResourceManager("SharpLibrary.Resources.SortedListView", assembly);
				// get the an object which encapsulates the bitmap with checkbox images
				System.Drawing.Bitmap bmp = (System.Drawing.Bitmap)rm.GetObject("CheckBox");
				// set the transparency color
				bmp.MakeTransparent(Color.FromArgb(0,128,128));
				// create the image list of check boxes
				defaultImageList.Images.AddStrip(bmp);
			}
		}
		/// <summary>
		/// Draws the specified item in the <see cref="CheckedListBoxEx"/>.
		/// </summary>
		/// <param name="e">Controls DrawItemEventArgs </param>
		/// <returns></returns>
		protected void DrawCheckedListBoxItem(DrawItemEventArgs e)
		{
			System.Drawing.Graphics g = e.Graphics; 
			System.Drawing.Rectangle r = e.Bounds; 
			
			bool selected = (((int)e.State & (int)DrawItemState.Selected) > 0);
			if(e.Index == -1) return;

			
			// Draw the background.
			if(selected == true && this.Enabled) 
			{
				Color selectedColor = this.SelectedItemColor;
				// Without focus the selected row is drawn in the control color instead of the
				// selection color.
				if(!this.ContainsFocus)
					selectedColor = ColorUtil.VSNetControlColor;

				// if the user has specified an enhanced selection, use it.
				if(enhancedSelection != null)
				{
					using(Brush brush = new SolidBrush(this.BackColor))
						g.FillRectangle(brush, r.Left, r.Top, r.Width, r.Height);

					enhancedSelection.DrawSelection(g, r, this.Enabled && this.Focused);
				}
				else
				{
					using (Brush brush = new SolidBrush(selectedColor))
						g.FillRectangle(brush, r.Left, r.Top, r.Width, r.Height);
					if(this.ContainsFocus)
					{
						Color color = this.SelectedItemBorderColor;
						using(Pen pen = new Pen(color))
							g.DrawRectangle(pen, r.Left, r.Top, r.Width-1, r.Height-1);
					}
				}
			} 
			else if (this.Enabled == false && selected && enhancedSelection != null)
			{
				using(Brush brush = new SolidBrush(this.BackColor))
					g.FillRectangle(brush, r.Left, r.Top, r.Width, r.Height);
				enhancedSelection.DrawSelection(g, r, false);
			}
			else	
			{			
				Color c = this.BackColor;
				if(selected)
					c = ColorUtil.VSNetControlColor;
				using (Brush brush = new SolidBrush(c))
					g.FillRectangle(brush, r.Left, r.Top, r.Width, r.Height);
			}

			// Draw the item
			if (this.Items.Count > 0) 
			{
				// get the item string
				string itemString = this.GetItemString(e.Index);

				if(itemString != null)
				{
					// get the index to the item's checkbox icon
					int itemCheckIndex = this.GetItemCheckStateIndex(e.Index);
					// get the top of the checkbox
					int chkTop = r.Top + (r.Height - 15)/2;
					// draw the custom check box
					ButtonState checkState;
					if(ThreeDCheckBoxes == false)
					{
						if(useXPThemedCheckBoxes && WindowsAPI.IsWindowsXPThemeEnabled())
							this.DrawXPThemedCheckBoxes(g, r, itemCheckIndex, chkTop);
						else
							this.DrawStandardCheckBoxes(g, r, itemCheckIndex, chkTop);
					}
					else
					{
						checkState = this.GetItemButtonState(e.Index);
						// Classic 3-D boxes are drawn 15 by 15 at the same left gap as the image
						// check boxes.
						ControlPaint.DrawCheckBox(g, r.Left + CheckedListBoxEx.CHECK_BOX_GAP, chkTop, CheckedListBoxEx.CHECK_BOX_WIDTH-1, CheckedListBoxEx.CHECK_BOX_HEIGHT-1, checkState);
					}
					// draw the icon
					int iconIndex = 0;
					int iIconWidth = 0;
					try
					{
						if(this.iconIndexHashTable.Contains(Items[e.Index]))
							iconIndex = (int)iconIndexHashTable[Items[e.Index]];
					}
					catch(Exception exp)
					{
						System.Diagnostics.Debug.WriteLine(exp.Message);
					}

					int iLeft;
					if(iconImageList != null && iconIndex < iconImageList.Count)
					{
						// The icon starts after the gap, the check box and a second gap: left + 2
						// + 16 + 2 = left + 20.
						iLeft = r.Left + CheckedListBoxEx.CHECK_BOX_GAP*2 + CheckedListBoxEx.CHECK_BOX_WIDTH/* The icon is offset by the width of the check box */;
						iconImageList.DrawImage(g, iLeft, chkTop, iconIndex);
						// The icon width plus a gap is added so the text moves right, past the
						// icon.
						iIconWidth = 16+CheckedListBoxEx.CHECK_BOX_GAP;
					}
					
					// draw the text
					Size itemSize = TextUtil.GetTextSize(g, itemString, this.Font);
					int strTop = r.Top + (r.Height - itemSize.Height)/2;
					// draw the item text
					if(this.Enabled == true)
					{
						Color color = this.ForeColor;
						using (Brush brush = new SolidBrush(color))
							g.DrawString(itemString, this.Font, brush, new Point(r.Left + CheckedListBoxEx.CHECK_BOX_WIDTH + iIconWidth + CheckedListBoxEx.CHECK_BOX_GAP, strTop));
					}
					else
						g.DrawString(itemString, this.Font, SystemBrushes.ControlDark, new Point(r.Left + CheckedListBoxEx.CHECK_BOX_WIDTH + iIconWidth + CheckedListBoxEx.CHECK_BOX_GAP, strTop));
				}
			}
		}
		/// <summary>
		/// Draws the XP themed check boxes.
		/// </summary>
		/// <param name="g">The g.</param>
		/// <param name="bounds">The bounds.</param>
		/// <param name="checkIndex">Index of the check.</param>
		/// <param name="checkTop">The check top.</param>
		private void DrawXPThemedCheckBoxes(Graphics g, Rectangle bounds, int checkIndex, int checkTop)
		{
			if(hTheme == IntPtr.Zero && hTheme == IntPtr.Zero)
				hTheme = UxTheme.OpenThemeData(this.Handle, "BUTTON");

			if(hTheme == IntPtr.Zero)
				return;

			// Themed states here are built as a base value plus an offset. Disabled adds 3,
			// checked adds 4 and indeterminate adds 8.
			Rectangle checkRect = new Rectangle(bounds.Left + 2, checkTop, 16, 16);
			int stateOffset = 0;

			if(this.Enabled == false)
				stateOffset +=3;

			if(checkIndex == 0) // normal
				UxTheme.DrawThemedButton(hTheme, ButtonType.CheckBox, g, checkRect,  (DrawState)stateOffset);
			else if(checkIndex == 1)
				UxTheme.DrawThemedButton(hTheme, ButtonType.CheckBox, g, checkRect,  (DrawState)(stateOffset + 4));
			else if(checkIndex == 2)
				UxTheme.DrawThemedButton(hTheme, ButtonType.CheckBox, g, checkRect,  (DrawState)(stateOffset + 8));
		}

		/// <summary>
		/// Draws the standard check boxes.
		/// </summary>
		/// <param name="g">The g.</param>
		/// <param name="bounds">The bounds.</param>
		/// <param name="checkIndex">Index of the check.</param>
		/// <param name="checkTop">The check top.</param>
		private void DrawStandardCheckBoxes(Graphics g, Rectangle bounds, int checkIndex, int checkTop)
		{
			if(this.imageList == null)
			{
				if(defaultImageList.Images.Count >= checkIndex)
				{
					// Disabled items use the fourth image, but only when the strip has at least
					// four images.
					if(this.Enabled == false && defaultImageList.Images.Count >= 4)
						g.DrawImage(defaultImageList.Images[3], bounds.Left + CheckedListBoxEx.CHECK_BOX_GAP, checkTop);
					else
						g.DrawImage(defaultImageList.Images[checkIndex], bounds.Left + CheckedListBoxEx.CHECK_BOX_GAP, checkTop);
				}
			}
			else if(imageList.Count > checkIndex)
			{
				// Custom images are centered by their own height rather than by the fixed 15-pixel
				// box.
				int iTop = bounds.Top + (bounds.Height - imageList.ImageSize.Height)/2;
				if(this.Enabled == false && imageList.Count == 4)
					imageList.DrawImage(g, bounds.Left + CheckedListBoxEx.CHECK_BOX_GAP, iTop, 3);
				else
					imageList.DrawImage(g, bounds.Left + CheckedListBoxEx.CHECK_BOX_GAP, iTop, checkIndex);
			}
		}

		/// <summary>
		/// Determines what checkbox state to draw for a given currently displayed item
		/// </summary>
		/// <param name="itemIndex"></param>
		/// <returns></returns>
		private int GetItemCheckStateIndex(int itemIndex)
		{
			// Returns 0, 1 or 2, which are also the image positions for unchecked, checked and
			// indeterminate.
			CheckState s = GetItemCheckState(itemIndex);
			if (s == CheckState.Unchecked)
				return 0;
			if(s == CheckState.Checked)
				return 1;
			return 2;
		}
		/// <summary>
		/// Returns the type of checkbox to draw for a particular item
		/// </summary>
		/// <param name="itemIndex"></param>
		/// <returns></returns>
		private ButtonState GetItemButtonState(int itemIndex)
		{
			CheckState s = GetItemCheckState(itemIndex);
			if (s == CheckState.Unchecked)
				return ButtonState.Normal;
			if(s == CheckState.Checked)
				return ButtonState.Checked;
			// Indeterminate items are drawn as an inactive classic box.
			return ButtonState.Inactive;
		}
		/// <summary>
		/// Returns the display string of the item at the specified index.
		/// </summary>
		/// <param name="index">int index:  Index of item</param>
		/// <returns>string: String to draw</returns>
		private string GetItemString(int index)
		{	
			string s = string.Empty;
			// if the DataSource is null, the items are coming from the Items array
			// simply override the ToString() method to return whatever it is you want
			if(this.DataSource == null)
			{
				// Without a data source the text is the item's own ToString.
				s = this.Items[index].ToString();
			}
			else
			{
				// the items are coming from some sort of data structure
				// check to see if it's an IList and get the specific item
				IList list = null;
				if(this.DataSource is IList)
				{
					list = (IList)this.DataSource;
					object val = list[index];
					Type t = val.GetType();
					// For IList sources, DisplayMember is read first as a plain property, then as
					// a DataRowView column, and otherwise ToString is used.
					PropertyInfo p = t.GetProperty(this.DisplayMember);
					if(p != null)
						s = Convert.ToString(p.GetValue(val, null));
					else
					{
						// test to see if we're dealing with a DataRow
						Type rtype = typeof(DataRowView);
						if(val.GetType() == rtype)
						{
							DataRowView d = val as DataRowView;
							s = d[this.DisplayMember].ToString();
						}
						else
							s = val.ToString();
					}
				}
				else
				{
					// check to see if it's an IListSource
					if(this.DataSource is IListSource)
					{
						// Dataset was causing us to raise invalid cast exception
						string datasourceString = String.Empty;
						string propertyString = String.Empty;
						string fullName = this.DisplayMember;
						string[] names;
						// The last dotted part is the property and the rest is the data member
						// path. For example, "Orders.Lines.Name" gives path "Orders.Lines" and
						// property "Name", while "Name" gives an empty path.
						names = fullName.Split('.');
						if(names.Length < 1)
							throw new System.ArgumentException("The supplied DataSource is a list that requires a corresponding DisplayMember.");

						if(names.Length > 1)
						{
							datasourceString = names[0];
							for(int i=1; i < names.Length -1; i++)
								datasourceString += "." + names[i];
						}
						
						propertyString = names[names.Length -1];
						// An empty property name yields empty text rather than a lookup.
						if(propertyString == string.Empty)
							return string.Empty;
						
						// The source and path pair is the binding key, so the same currency
						// manager the bindings use is found.
						CurrencyManager m = (CurrencyManager)this.BindingContext[this.DataSource, datasourceString];
						PropertyDescriptorCollection col = m.GetItemProperties();
						PropertyDescriptor p = col.Find(propertyString, false);
						if(p == null)
							throw new System.ArgumentException("DataMember could be found in the DataSource.");
						object val = p.GetValue(m.List[index]);
						s = val.ToString();
					}
				}
			}
			return s;

		}

		/// <summary>
		/// paints a CheckedListBox
		/// </summary>
		/// <param name="m"></param>
		/// <returns></returns>
		private void PaintDoubleBufferedList(ref Message m)
		{
			// stop the paint message
			PAINTSTRUCT ps = new PAINTSTRUCT();
			WindowsAPI.BeginPaint(this.Handle, ref ps);
			// An empty update region draws nothing, but EndPaint still runs to close the paint
			// started by BeginPaint.
			if(ps.rcPaint.Width != 0 && ps.rcPaint.Height != 0)
			{
				// The sorted listbox flickers when we get a paint message because of no double-buffering
				// we should therefore create our own bitmap to draw onto and
				// only when it's done do we draw it to the controls canvas
				if(this.Width > 0 && this.Height > 0)
				{
					// create the graphics object
					Graphics invokeGraphics = Graphics.FromHdc(ps.hdc);
					DoubleBuffer doubleBuffer = new DoubleBuffer();
					Graphics bitmapGraphics = doubleBuffer.RequestBuffer(this.Width, this.Height, invokeGraphics);
					// create the HDC
					IntPtr bitmapHDC;
					bitmapHDC =  bitmapGraphics.GetHdc();
					// allow the control to paint to the bitmap
					m.WParam = bitmapHDC;
					base.WndProc(ref m);
					// release the HDC
					bitmapGraphics.ReleaseHdc(bitmapHDC);
					// allow the bitmap to paint to the control's hdc
					doubleBuffer.PaintBuffer(invokeGraphics, 0, 0);
					doubleBuffer.Dispose();
					// also release the control's HDC
					invokeGraphics.Dispose();
				}
			}
			WindowsAPI.EndPaint(this.Handle, ref ps);
			return;
		}
		#endregion
		//-----------------------------------------------------------
	
	}
}
