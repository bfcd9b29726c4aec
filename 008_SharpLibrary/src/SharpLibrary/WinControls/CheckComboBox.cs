using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Reflection;
using System.Resources;
using System.Drawing.Imaging;

using SharpLibrary.WinControls;
using SharpLibrary.Win32;
using SharpLibrary.General;
using SharpLibrary.Collections;
using SharpLibrary.Designers;


namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A drop down list with checkbox behavior
	/// </summary>
	[Designer(typeof(SharpLibrary.Designers.CheckComboBoxDesigner))]
	[ToolboxItem(true)]
	public class CheckComboBox : ComboBoxBase
	{
		#region Class variables
		private ItemCollection	checkedIndices = new ItemCollection();
		private bool			firstTime = true;
		internal const int		INNER_MARGIN = 1;
		private const int		XP_THEME_CHECKBOX_WIDTH = 13;
		private string			separator = string.Empty;
		private string			customText = string.Empty;
		private nint			hTheme = IntPtr.Zero;
		private ImageListEx		imageList;
		private bool			checkBoxesRightAligned;
		private bool			ellipsisTrimming;
		private bool			allowNoneHandling;
		private bool			applyingNoneHandlign;
		private bool			allowCustomText;
		private CheckComboBoxDesigner checkComboBoxDesigner;
		private ListBoxHook		listBoxHook;
		#endregion Class variables

		#region Events
		/// <summary>
		/// This event is fired when the check state of an item changes
		/// </summary>
		[Category("CheckComboBox Events")]
		[Description("Raised when the check state of an item changes")]
		public event CheckChangeChangedEventHandler CheckChange;

		/// <summary>
		/// Raised when a CheckComboBox property changes
		/// </summary>
		[Category("CheckComboBox Events")]
		[Description("Raised when a CheckComboBox property changes")]
		public event CheckComboBoxPropertyChangeEventHandler CheckComboBoxPropertyChange;
		#endregion Events

		#region Static class variables
		internal static ImageListEx defaultImageList;
		#endregion Static class variables

		#region Static constructor
		static CheckComboBox()
		{
			// The checkbox image is stored in the SortedListView resources.
			Assembly myAssembly = Assembly.GetExecutingAssembly();
			ResourceManager manager = new ResourceManager("SharpLibrary.Resources.SortedListView", myAssembly);	

			Bitmap defaultBitmap = (Bitmap)manager.GetObject("CheckBox");
			// Teal is the transparency key of the embedded checkbox bitmap. The strip is split
			// into 16x16 images, one per check state.
			defaultBitmap.MakeTransparent(Color.FromArgb(0, 128, 128));
			defaultImageList = new ImageListEx();
			defaultImageList.Image = defaultBitmap;
			defaultImageList.ImageSize = new System.Drawing.Size(16, 16);
		}
		#endregion Static constructor

		#region Constructors/Destructors
		/// <summary>
		/// Default constructor
		/// </summary>
		public CheckComboBox()
		{
			InternalConstructor();
		}

		/// <summary>
		/// Creates a CheckComboBox where the toolbar use is specified
		/// </summary>
		/// <param name="toolBarUse">Toolbar use flag</param>
		public CheckComboBox(bool toolBarUse)
			: base(toolBarUse)
		{
			InternalConstructor();
		}

		/// <summary>
		/// Internal Constructor
		/// </summary>
		private void InternalConstructor()
		{
			// The style is forced to DropDownList, and the DropDownStyle setter ignores every
			// other value.
			base.DropDownStyle = ComboBoxStyle.DropDownList;
		}

		/// <summary>
		/// Destructor
		/// </summary>
		~CheckComboBox()
		{
			// Close the Theme.
			if (hTheme != IntPtr.Zero && hTheme != System.IntPtr.Zero)
			{
				UxTheme.CloseThemeData(hTheme);
			}
		}
		#endregion Constructors/Destructors

		#region Overridden methods
		/// <summary>
		/// Custom windows proc function
		/// </summary>
		/// <param name="m">Windows message</param>
		protected override void WndProc(ref Message m)
		{
			// Messages are swallowed, base handling included, while the window object is not
			// valid.
			if (!DrawUtil.IsValidWindowObject(this))
			{
				return;
			}

			bool callBase = true;

			// Mono's combo box answers no CB_ message: the count is that of the items, and the
			// data of an item is its check.
			if (!OSVersion.IsWindows())
			{
				switch (m.Msg)
				{
					case MMessages.CB_GETCOUNT:
						m.Result = new IntPtr(Items.Count);
						return;
					case MMessages.CB_GETITEMDATA:
						m.Result = new IntPtr(IsCheckedIndex(m.WParam.ToInt32()) ? 1 : 0);
						return;
					case MMessages.CB_SETITEMDATA:
						return;
				}
			}

			switch (m.Msg)
			{
				// The listbox handle comes in LParam. It is hooked once and the same hook is kept
				// afterwards.
				case 0x0134:	// WM_CTLCOLORLISTBOX
					HookListBox(ref m);
					break;
				// Theme-change notification. Dropping the handle makes the next themed draw reopen
				// theme data with the current system theme.
				case 0x031A:
					// We're closed, destroy our theme handle so that we pick up any system theme changes
					if (hTheme != IntPtr.Zero)
					{
						UxTheme.CloseThemeData(hTheme);
						hTheme = IntPtr.Zero;
					}
					break;
			}

			if (callBase)
			{
				base.WndProc(ref m);
			}
		}

		/// <summary>
		/// Mono sends no WM_CTLCOLORLISTBOX: the list it drops, a new one each time, is hooked
		/// here.
		/// </summary>
		protected override void OnDropDown(EventArgs e)
		{
			base.OnDropDown(e);
			FieldInfo list = typeof(ComboBox).GetField("listbox_ctrl", BindingFlags.NonPublic | BindingFlags.Instance);
			if (!OSVersion.IsWindows() && list != null && list.GetValue(this) != null)
			{
				listBoxHook = new ListBoxHook(this, ((Control)list.GetValue(this)).Handle);
			}
		}

		/// <summary>
		/// On the first time the control is drawn, the items that are supposed to be checked
		/// were not checked due to the fact that the data structure was not ready for remembering
		/// the state of a check box. We have to wait until now for the items to show up as checked.
		/// </summary>
		/// <param name="e">Event arguments</param>
		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged(e);

			// Calculate the Item height of the control depending on the type and the size
			// of the font used.
			if (Visible)
			{
				CalculateItemHeight();
				// Every time the control becomes visible it resets the selection to item 0, when
				// the list has items.
				if (WindowsAPI.SendMessage(this.Handle, MMessages.CB_GETCOUNT, 0, 0) > 0)
				{
					this.SelectedIndex = 0;
				}
			}

			// Check to see if this is the first time the control is drawn.
			// If true & the visibility is set to true then realize the
			// checked indices. This is the needed state for the checking
			// property when running in design mode under .NET.
			if (Visible && firstTime)
			{
				RealizeCheckedIndices();
			}
		}

		/// <summary>
		/// Draw Comboboxitem
		/// </summary>
		/// <param name="g">Graphics context</param>
		/// <param name="bounds">Bounds of the rectangle</param>
		/// <param name="index">Index of the item</param>
		/// <param name="selected">Is the item selected</param>
		/// <param name="editSel">Is the editSelection on</param>
		protected override void DrawComboBoxItem(Graphics g, Rectangle bounds, int index, 
			bool selected, bool editSel)
		{
			base.DrawComboBoxItem(g, bounds, index, selected, editSel);

			if (index != -1)
			{
				// Get the string of the item
				string s = this.GetItemString(index);

				// Check to see if the combobox is showing the edit portion of the control
				if (editSel)
				{
					s = this.Text;
				}

				// Find out what image list is supposed to be used.
				ImageListEx il;
				if (this.imageList != null)
				{
					il = this.imageList;
				}
				else
				{
					il = defaultImageList;
				}

				// Get the bounds of the checkbox
				Rectangle rect = this.GetCheckBoxBounds(bounds);
				int startX = rect.Left;
				int startY = rect.Top;

				// Omit the checkbox if we're showing just the selected edit portion
				if (!editSel)
				{
					bool check = this.GetCheck(index);
					bool themedCheckBox = false;

					// Is this a XP Theme that is enabled??
					if (this.VisualStyle == VisualStyle.XPTheme || this.VisualStyle == VisualStyle.Office2003)
					{
						if (WindowsAPI.IsWindowsXPThemeEnabled())
						{
							// The handle is opened lazily on the first themed draw and closed by
							// the finalizer or a theme change. If opening fails, drawing stops
							// here and the item text is not drawn either.
							if (hTheme == IntPtr.Zero && hTheme == System.IntPtr.Zero) 
							{
								hTheme = UxTheme.OpenThemeData(this.Handle, "BUTTON");
							}
							if (hTheme == IntPtr.Zero) 
							{
								return;
							}
							
							// Draw the themed checkbox, in its checked state if the item is checked
							DrawState bmState = DrawState.Normal;
			
							if (!check) 
							{
								UxTheme.DrawThemedButton(hTheme, ButtonType.CheckBox, g, rect, bmState);
							}
							else if (check)
							{
								// Adding 4 maps a DrawState to its checked variant, e.g. Normal
								// becomes the checked-normal state, assuming the checked states
								// follow the unchecked ones at an offset of 4.
								UxTheme.DrawThemedButton(hTheme, ButtonType.CheckBox, g, rect, (DrawState)((int)bmState + 4));
							}

							// Done .. we don't need to draw the check ourselves
							themedCheckBox = true;
						}
					}				
					
					if (!themedCheckBox)
					{
						// Draw the check state
						il.DrawImage(g, startX, startY, (check)? 1 : 0);
					}
				}

				Color itemColor = this.ForeColor;
				if (!this.Enabled)
				{
					itemColor = this.DisableTextColor;
				}

				Size textSize = TextUtil.GetTextSize(g, s, this.Font);

				// The text starts after the left margin, the checkbox image and a gap. For
				// example, with the 16-pixel default strip this is 1 + 16 + 1 = 18 pixels. When
				// the box is right-aligned, or when drawing the edit portion, the text starts
				// right at the margin instead.
				int textPosition = this.GetLeftEdgeMargin(editSel) + il.ImageSize.Width + INNER_MARGIN;
				int restMargin = INNER_MARGIN;
				if (this.checkBoxesRightAligned)
				{
					textPosition = this.GetLeftEdgeMargin(editSel);
				}
				if (editSel)
				{
					textPosition = this.GetLeftEdgeMargin(editSel);
					restMargin = this.GetRightEdgeMargin(editSel);
				}

				// Vertical centering is used only on the non-ellipsis path. For example, bounds 20
				// high and text 14 high gives Top + 3.
				int txtY = bounds.Top + (bounds.Height - textSize.Height) / 2;

				StringFormat stringFormat = new StringFormat();
				stringFormat.Trimming = StringTrimming.EllipsisWord;
				stringFormat.LineAlignment = StringAlignment.Center;
				stringFormat.FormatFlags = StringFormatFlags.NoWrap;

				if (this.ellipsisTrimming)
				{
					// Draw the text using ellipsis in case the text doesn't fit
                    using(Brush textBrush = new SolidBrush(itemColor))
					    g.DrawString(s, this.Font, textBrush, new Rectangle(bounds.Left + textPosition, bounds.Top, 
							bounds.Width - (textPosition + restMargin),	bounds.Height), stringFormat);
				}
				else
				{
					// Draw the text without ellpsis - handels more cases such as no ellipsis when drawing
					// The text of the combobox's edit box control
                    using (Brush textBrush = new SolidBrush(itemColor))
					    g.DrawString(s, this.Font, textBrush, new Point(bounds.Left + textPosition, txtY));
				}
			}
		}

		/// <summary>
		/// Draw the disable state for this combobox
		/// </summary>
		protected override void DrawDisableState()
		{
			base.DrawDisableState();

			using (Graphics g = this.CreateGraphics())
			{
				Rectangle rect = this.ClientRectangle;
				Rectangle rcItem = new Rectangle(rect.Left, rect.Top, rect.Width, rect.Height);
				rcItem.Inflate(-3, -3);

				// The clip excludes the left margin, the 3-pixel border and the drop-down arrow,
				// so the disabled text does not paint over the arrow.
				Region region = new Region(new Rectangle(rect.Left + 3 + this.GetLeftEdgeMargin(true), 
					rect.Top, rect.Width - (this.GetLeftEdgeMargin(true) + 9 + arrowWidth), rect.Height));
				g.Clip = region;
				this.DrawComboBoxItem(g, rcItem, this.SelectedIndex, false, true);
				region.Dispose();
			}
		}
		#endregion Overridden methods

		#region Virtual methods
		/// <summary>
		/// Left Edge Margin for the drawing routines
		/// </summary>
		/// <param name="editSel">Is the text box showing ?</param>
		/// <returns>An integer defining the left margin</returns>
		protected virtual int GetLeftEdgeMargin(bool editSel)
		{
			return INNER_MARGIN;
		}

		/// <summary>
		/// Right edge margin for the drawing routines
		/// </summary>
		/// <param name="editSel">Is the text box showing ?</param>
		/// <returns>An integer defining the right magint</returns>
		protected virtual int GetRightEdgeMargin(bool editSel)
		{
			return INNER_MARGIN;
		}

		/// <summary>
		/// Fires CheckComboBoxPropertyChange event
		/// </summary>
		/// <param name="property">CheckComboBoxProperty</param>
		protected virtual void OnCheckComboBoxPropertyChanged(CheckComboBoxProperty property)
		{
			if (CheckComboBoxPropertyChange != null)
			{
				CheckComboBoxPropertyChange(this, property);
			}
			// Repaints after every property change so the displayed text and the boxes reflect it.
			Invalidate();
		}
		#endregion Virtual methods

		#region Properties
		/// <summary>
		/// This property specifies if the control allows for custom text or it is auto generated. In case
		/// custom text is allowed the users of CheckComboBox will have to take care of the formatting of text.
		/// </summary>
		[Localizable(false), DefaultValue(false)]
		[Category("CheckComboBox Properties"), Description("When this property is set to true, the user can set any text for the TextBox portion of the CheckComboBox control")]
		public bool AllowCustomText
		{
			get
			{
				return this.allowCustomText;
			}
			set
			{
				if (this.allowCustomText != value)
				{
					this.allowCustomText = value;

					// Fire the property changed event
					OnCheckComboBoxPropertyChanged(CheckComboBoxProperty.AllowCustomText);
				}
			}
		}

		/// <summary>
		/// If the text of the controlled is not custom generated then the control generates a string based
		/// on the check items. All the items are seperated with a certain separator charcter that defauls to a comma.
		/// </summary>
		[Category("CheckComboBox Properties"), Description("The character used to separate the display string that is constructed out of the check items"), Localizable(true)]
		public string Separator
		{
			get
			{
				// An empty stored separator means "use the default comma and space". For the same
				// reason ResetSeparator stores an empty string, and only non-empty values are
				// serialized.
				if (this.separator == string.Empty)
				{
					return ", ";
				}
				return this.separator;
			}
			set
			{
				// Null is ignored, so the getter never returns null.
				if (this.separator != value && value != null)
				{
					this.separator = value;

					// Fire the property changed event
					OnCheckComboBoxPropertyChanged(CheckComboBoxProperty.Separator);
				}
			}
		}

		/// <summary>
		/// Should the separator property be serialized
		/// </summary>
		/// <returns>A boolean indicating true if the separator should be serialized false otherwise</returns>
		private bool ShouldSerializeSeparator()
		{
			return separator != string.Empty;
		}

		/// <summary>
		/// Reset the separator property to default
		/// </summary>
		private void ResetSeparator()
		{
			this.Separator = string.Empty;
		}

		/// <summary>
		/// When this property is set to true an item labelled "None" is kept consistent with the
		/// other items: it is checked when no other item is checked and unchecked when another
		/// item gets checked.
		/// </summary>
		[Description("Draw text using ellipsis trimming if necessary"), DefaultValue(false), Category("CheckComboBox Properties")]
		[Localizable(true)]
		public bool AllowNoneHandling
		{
			get
			{
				return this.allowNoneHandling;
			}
			set
			{
				if (this.allowNoneHandling != value)
				{
					this.allowNoneHandling = value;
					// Turning the option on fixes up the "None" item at once. Turning it off also
					// runs the same correction once.
					ApplyNoneHandling();

					// Fire the property changed event 
					OnCheckComboBoxPropertyChanged(CheckComboBoxProperty.AllowNoneHandling);
				}
			}
		}

		/// <summary>
		/// This property specifies the visual behavior of the edit box control when text clipping
		/// may apply (text is longer than what the edit portion of the control can hold). When this
		/// property is set to true the edit box will apply ellipsis to the text. When it's set to 
		/// false the edit portion will just clip the text. Most of the times the edit box has readonly
		/// property to true making the default use acceptable. Under certain FontSizes this property 
		/// may need to be set to true if the drawing of the edit control's text appears to be erronelous.
		/// </summary>
		[Category("CheckComboBox Properties"), Description("Draw text using ellipsis trimming if necessary"), Localizable(true), DefaultValue(false)]
		public bool EllipsisTrimming
		{
			get
			{
				return this.ellipsisTrimming;
			}
			set
			{
				if (this.ellipsisTrimming != value)
				{
					this.ellipsisTrimming = value;

					// Fire the property changed event 
					OnCheckComboBoxPropertyChanged(CheckComboBoxProperty.EllipsisTrimming);
				}
			}
		}

		/// <summary>
		/// Collection of indices that are checked
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)]
		public ItemCollection CheckedIndices
		{
			get
			{
				return this.checkedIndices;
			}
		}

		/// <summary>
		/// If true checkboxes are drawn on the right.
		/// </summary>
		[Category("CheckComboBox Properties")]
		[DefaultValue(false), Localizable(true)]
		[Description("If true checkboxes are drawn on the right.")]
		public bool CheckBoxesRightAligned
		{
			get
			{
				return this.checkBoxesRightAligned;
			}
			set
			{
				if (this.checkBoxesRightAligned != value)
				{
					this.checkBoxesRightAligned = value;

					// Fire the property changed event 
					OnCheckComboBoxPropertyChanged(CheckComboBoxProperty.CheckBoxesRightAligned);
				}
			}
		}

		/// <summary>
		/// Property for the text being displayed in the combobox control
		/// </summary>
		[Localizable(true)]
		[Category("CheckComboBox Properties"), DefaultValue(null), Browsable(false)]
		[Description("Text for the CheckComboBox")]
		public override string Text
		{
			get 
			{ 
				// Mono reads the text for the caption of the window it is creating, which counting
				// the items would create again.
				if (this.allowCustomText || (!IsHandleCreated && !OSVersion.IsWindows()))
				{
					// Return the custom text
					return customText;
				}

				// Return the auto generated text based on the checked items
				return CalculateText();
			}
			set
			{
				// Without custom text, assignments are silently dropped and the text is always
				// built from the checked items.
				if (this.allowCustomText)
				{
					// If we have user defined text then set otherwise disregard the operation
					this.customText = value;
				}
			}
		}

		/// <summary>
		/// The image list needs to be set in the case that the user wants to draw with different checkbox images
		/// </summary>
		[Description("Custom image list that contains the user's images to draw the different states of a checkbox"), DefaultValue(null), Localizable(true)]
		[Category("CheckComboBox Properties")]
		public ImageListEx ImageList
		{
			get
			{
				return this.imageList;
			}
			set
			{
				if (this.imageList != value)
				{
					this.imageList = value;

					// Calcuate the Item height based on the imae height in the ImageList
					this.CalculateItemHeight();
					
					// Fire the property changed event
					OnCheckComboBoxPropertyChanged(CheckComboBoxProperty.ImageList);
				}
			}
		}

		/// <summary>
		/// DropDownStyle
		/// </summary>
		[Description("DropDownStyle for the CheckComboBox. Always DropDownList"), Browsable(false), DefaultValue(typeof(ComboBoxStyle), "DropDownList")]
		public new ComboBoxStyle DropDownStyle
		{
			get
			{
				return base.DropDownStyle;
			}
			set
			{
				if (value == ComboBoxStyle.DropDownList)
				{
					base.DropDownStyle = ComboBoxStyle.DropDownList;
				}
			}
		}

		/// <summary>
		/// Property for the CheckComboBoxDesigner associated with this control
		/// </summary>
		internal CheckComboBoxDesigner CheckComboBoxDesigner
		{
			get
			{
				return checkComboBoxDesigner;
			}
			set
			{
				checkComboBoxDesigner = value;
			}
		}
		#endregion Properties

		#region Methods
		/// <summary>
		/// Sets the check state of the item at the specified index
		/// </summary>
		/// <param name="index">Index of the item</param>
		/// <param name="check">If true the item is checked</param>
		/// <returns>True if the index was within the item count, false otherwise</returns>
		public bool SetCheck(int index, bool check)
		{
			int itemCount = WindowsAPI.SendMessage(this.Handle, MMessages.CB_GETCOUNT, 0, 0);
			// Only the upper bound is tested; negative indexes are passed through to the native
			// messages unchanged. False is returned only when index is at or past the item count,
			// and then nothing is written.
			if (index < itemCount)
			{
				WindowsAPI.SendMessage(this.Handle, MMessages.CB_SETITEMDATA, index, ((bool)check ? 1 : 0));
                if (check)
                {

                        if (!IsCheckedIndex(index))
                        {
                            // In design mode checked indices go to the designer instead of
                            // checkedIndices, and no CheckChange is raised.
                            if (this.DesignMode)
                            {
                                if (checkComboBoxDesigner != null)
                                {
                                    checkComboBoxDesigner.AddCheckedIndex(index);
                                }
                            }
                            else
                            {
                                checkedIndices.Add(index);
                                // Fire the item checked event
                                FireCheckChange(index);
                            }
                        }

                }
				else
				{
                    if (IsCheckedIndex(index))
                    {

                            if (this.DesignMode)
                            {
                                if (checkComboBoxDesigner != null)
                                {
                                    checkComboBoxDesigner.RemoveCheckedIndex(index);
                                }
                            }
                            else
                            {
                                RemoveCheckedIndex(index);
                                // Fire the item checked event
                                FireCheckChange(index);
                            }

                    }
				}

				this.Invalidate();
				// Only the visible drop-down list is repainted. With no hook yet, nothing beyond
				// the control itself is invalidated.
				if (listBoxHook == null || (listBoxHook != null && WindowsAPI.IsWindowVisible(listBoxHook.Handle) != 0))
				{
					// If the List Box control is visible repaint the area contained within the List Box.
					if (listBoxHook != null)
					{
						WindowsAPI.InvalidateRect(listBoxHook.Handle, IntPtr.Zero, 1);
					}
				}

				return true;
			}
			return false;
		}


		/// <summary>
		/// Get the check state of the item at the specified index
		/// </summary>
		/// <param name="index">Index in array of items</param>
		/// <returns>A bool specifying the check state for the item</returns>
		public bool GetCheck(int index)
		{
			int itemCount = WindowsAPI.SendMessage(this.Handle, MMessages.CB_GETCOUNT, 0, 0);
			if (index < itemCount)
			{
				int value = WindowsAPI.SendMessage(this.Handle, MMessages.CB_GETITEMDATA, index, 0);
				if (value == 0)
				{
					return false;
				}
				return true;
			}
			return false;
		}

		#region Private
		/// <summary>
		/// Calculate the item height based on whatever font is chosen
		/// </summary>
		private void CalculateItemHeight()
		{
			string sampleText = "Sample Text";

			// Set the ItemHeight appropriately
			Graphics g = Graphics.FromHwnd(this.Handle);
			Size textSize = TextUtil.GetTextSize(g, sampleText, this.Font);
			// Item height is the height of a sample string plus 2 pixels of padding. Themed modes
			// raise it to at least 15 pixels to fit the 13-pixel box. Otherwise it is raised to at
			// least the checkbox image height, with 2 extra pixels for a custom list.
			this.ItemHeight = textSize.Height + 2;

			if ((this.VisualStyle == VisualStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled()) || this.VisualStyle == VisualStyle.Office2003)
			{
				base.ItemHeight = Math.Max(15, this.ItemHeight);
			}
			else
			{
				if (imageList != null)
				{
					this.ItemHeight = Math.Max(imageList.ImageSize.Height + 2, this.ItemHeight);
				}
				else
				{
					// Use the default image list to calculate item height
					this.ItemHeight = Math.Max(defaultImageList.ImageSize.Height, this.ItemHeight);
				}
			}
		}

		/// <summary>
		/// The window handle of the ListBox. Allows us to intercept and draw the items in the listbox
		/// </summary>
		/// <param name="m">Window message</param>
		private void HookListBox(ref Message m)
		{
			// Only the first listbox handle is hooked, and only when it differs from the combo's
			// own handle.
			if (listBoxHook == null && m.LParam != System.IntPtr.Zero && m.LParam != this.Handle)
			{
				listBoxHook = new ListBoxHook(this, m.LParam);
			}
		}

		/// <summary>
		/// Get the bounds of the drawn CheckBox
		/// </summary>
		/// <param name="rcItem">Drawing bounds of the entire item</param>
		/// <returns>A Rectangle reprenting the bounds of the checkbox</returns>
		internal Rectangle GetCheckBoxBounds(Rectangle rcItem)
		{
			ImageListEx imageList;
			if (this.imageList != null)
			{
				imageList = this.imageList;
			}
			else
			{
				imageList = defaultImageList;
			}

			int itemx = 0;
			int itemy = 0;

			if ((this.VisualStyle == VisualStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled()) || this.VisualStyle == VisualStyle.Office2003)
			{
				if (!checkBoxesRightAligned) 
				{
					itemx = rcItem.Left + GetLeftEdgeMargin(false);
				}
				else 
				{
					// The themed box is always 13 pixels, whatever image list is set. Right
					// alignment places it against the right margin.
					itemx = rcItem.Right - GetRightEdgeMargin(false) - XP_THEME_CHECKBOX_WIDTH ;
				}

				itemy = rcItem.Top + (rcItem.Height - XP_THEME_CHECKBOX_WIDTH) / 2;
				return new Rectangle(itemx, itemy, XP_THEME_CHECKBOX_WIDTH, XP_THEME_CHECKBOX_WIDTH);
			}

			if (!checkBoxesRightAligned) 
			{
				itemx = rcItem.Left + GetLeftEdgeMargin(false);
			}
			else 
			{
				itemx = rcItem.Right - GetRightEdgeMargin(false) - imageList.ImageSize.Width;
			}
			itemy = rcItem.Top + (rcItem.Height - imageList.ImageSize.Height) / 2;

			return new Rectangle(itemx, itemy, imageList.ImageSize.Width, imageList.ImageSize.Height);
		}
		
		/// <summary>
		/// Calculate the text to be later displayed in the combobox control
		/// </summary>
		/// <returns>A string defining the text for the combobox control portion</returns>
		private string CalculateText()
		{
			// Find out whether more than one index is checked
			bool comma = UseComma();

			// Start generating output
			string outString = string.Empty;
			int lastChecked = GetLastCheckedIndex();

			int itemCount = WindowsAPI.SendMessage(this.Handle, MMessages.CB_GETCOUNT, 0, 0);
			for (int i = 0; i < itemCount; i++)
			{
				// See if this item is supposed to be checked
				bool isChecked = GetCheck(i);

				if (isChecked)
				{
					// Append the item
					outString += GetItemString(i);

					// Do we need a comma 
					if (comma && i != itemCount - 1 && i != lastChecked)
					{
						outString += Separator;
					}
				}
			}
			return outString;
		}

		/// <summary>
		/// Do we need to use a comma to separate the text for the combo box control
		/// </summary>
		/// <returns>Boolean specifying if a comma is needed</returns>
		private bool UseComma()
		{
			int itemCount = WindowsAPI.SendMessage(this.Handle, MMessages.CB_GETCOUNT, 0, 0);
			int count = 0;

			// Iterate & see how many indices are checked
			for (int i = 0; i < itemCount; i++)
			{
				// See if this item is supposed to be checked
				bool isChecked = GetCheck(i);

				if (isChecked)
				{
					// Increment the counter
					count++;
				}

				// At this point we know we need a comma
				if (count > 1)
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Get the last checked index in the combobox control
		/// </summary>
		/// <returns>An integer defining the index of the last checked item</returns>
		private int GetLastCheckedIndex()
		{
			int itemCount = WindowsAPI.SendMessage(this.Handle, MMessages.CB_GETCOUNT, 0, 0);
			int lastIndex = -1;

			// Iterate & see how many indices are checked
			for (int i = 0; i < itemCount; i++)
			{
				// See if this item is supposed to be checked
				bool isChecked = GetCheck(i);

				if (isChecked)
				{
					// Assign the last found checked index to lastIndex
					lastIndex = i;
				}
			}
			return lastIndex;
		}

		/// <summary>
		/// Checks to see if the passed index is one of the checked indices
		/// </summary>
		/// <param name="index">Index of the item to check</param>
		/// <returns>Returns a bool value indiciating whether the item specified by the index is one of the checked ones</returns>
		private bool IsCheckedIndex(int index)
		{
			int count = checkedIndices.Count;

			for (int i=0; i<count; i++)
			{
				int current = (int)checkedIndices[i];
				if (current == index)
				{
					return true;
				}
			} 
			return false;
		}

		/// <summary>
		/// Remove the index from the collection of indices
		/// </summary>
		/// <param name="index">Index to be removed</param>
		private void RemoveCheckedIndex(int index)
		{
			int count = checkedIndices.Count;

			for (int i=0; i<count; i++)
			{
				int current = (int)checkedIndices[i];
				if (current == index)
				{
					checkedIndices.RemoveAt(i);
					return;
				}
			} 
		}

		/// <summary>
		/// Remove the index from the collection of indices
		/// </summary>
		/// <param name="ic">Collection of indices</param>
		/// <param name="index">Index to be removed</param>
		internal void RemoveCheckedIndex(ItemCollection ic, int index)
		{
			int count = ic.Count;

			for (int i=0; i<count; i++)
			{
				int current = (int)ic[i];
				if (current == index)
				{
					ic.RemoveAt(i);
					return;
				}
			} 
		}

		/// <summary>
		/// Realize the checked indices state. This means we need to check to see if
		/// the items are actually checked. We can't check the items in the contructor of
		/// the control since we do not know yet what is the size of our collection.
		/// </summary>
		private void RealizeCheckedIndices()
		{
			// The indices come from designer-serialized content, applied once the native items
			// exist. SetCheck skips the list add for indices it already holds, so the loop does
			// not change the collection's count while iterating it.
			int count = checkedIndices.Count;

			// Iterate through all the checked items
			for (int i=0; i<count; i++)
			{
				// Get the index
				int index = (int)checkedIndices[i];
				this.SetCheck(index, true);
			}
		}

		/// <summary>
		/// Fire the CheckChange event
		/// </summary>
		/// <param name="index">Index of the item whose check state has been changed</param>
		private void FireCheckChange(int index)
		{
			// Set while ApplyNoneHandling or UncheckNone runs. The SetCheck calls they make land
			// here again, and this return stops that re-entry, so no CheckChange is raised for the
			// corrections they make.
			if (applyingNoneHandlign)
			{
				return;
			}
			
			// Check the item to see if it's "None" to uncheck all of the others.
			if (allowNoneHandling)
			{
				string inString = GetItemString(index);
				// Matching is by exact item text "None", case-sensitive. Checking any other item
				// first clears "None". ApplyNoneHandling then restores "None" when nothing is left
				// checked.
				if (inString != "None")
				{
					UncheckNone();
				}

				// Check to see if now the items need to be checked because they are unchecked
				ApplyNoneHandling();
			}
		
			if (CheckChange != null)
			{
				CheckChange(this, index);
			}
		}


		/// <summary>
		/// Applys the "None" handling. This means we need to check to see if there's a "None" item
		/// and if there's another item checked. In this case we will uncheck "None". If the user
		/// unchecks all the items than we are going to chose the "None" item to be checked.
		/// </summary>
		private void ApplyNoneHandling()
		{
			// Indicatetes that we're applying the none handling so that in the FireChange() function
			// we will bail out so that we do not have recursive events.
			applyingNoneHandlign = true;

			// Find the number of items we have
			int itemCount = WindowsAPI.SendMessage(this.Handle, MMessages.CB_GETCOUNT, 0, 0);
			int noneIndex = -1;
			bool noneCheckState = false;
			bool checkedItem = false;

			// Search for the None item and its check state
			for (int i = 0; i < itemCount; i++)
			{
				// See if this is the non item
				string itemString = GetItemString(i);

				// When several items read "None", the last one found is used. Only its check state
				// counts, and none of the "None" items count as another checked item.
				if (itemString == "None")
				{
					// Save the index
					noneIndex = i;

					// Save the check state
					noneCheckState = GetCheck(i);
				}
				else if (!checkedItem)
				{
					// See if some item is checked
					checkedItem = GetCheck(i);
				}
			}

			if (noneIndex != -1)
			{
				// We found the none item
				if (noneCheckState)
				{
					// Uncheck all the rest of the items
					for (int i = 0; i < itemCount; i++)
					{
						// Each unchecked item reaches FireCheckChange, which returns early because
						// applyingNoneHandlign is set.
						SetCheck(i, false);
					}

					// Check the none item
					SetCheck(noneIndex, true);
				}
				else if (checkedItem)
				{
					// There was a check item we need to uncheck just the none item
					SetCheck(noneIndex, false);
				}
				else
				{
					// None of the items were checked we need to check the none item
					SetCheck(noneIndex, true);
				}
			}

			// Finished operations we're done now
			applyingNoneHandlign = false;
		}

		/// <summary>
		/// Iterate all the items and check if there are any item labelled "None" if so
		/// then remove the check from it.
		/// </summary>
		private void UncheckNone()
		{
			// Indicatetes that we're applying the none handling so that in the FireChange() function
			// we will bail out so that we do not have recursive events.
			applyingNoneHandlign = true;

			int itemCount = WindowsAPI.SendMessage(this.Handle, MMessages.CB_GETCOUNT, 0, 0);
			for (int i = 0; i < itemCount; i++)
			{
				// See if this is the non item
				string itemString = GetItemString(i);

				// If this item is checked uncheck it
				if (itemString == "None")
				{
					SetCheck(i, false);
				}
			}

			// Finished operations we're done now
			applyingNoneHandlign = false;
		}

		#endregion Private
		#endregion Methods
	}
}
