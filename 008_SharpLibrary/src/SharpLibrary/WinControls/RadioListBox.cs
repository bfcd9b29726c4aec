using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Drawing;
using SharpLibrary.Designers;
using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A radio button list that has a ListBoxEx.
	/// </summary>
	[Designer(typeof(ListBoxExDesigner))]
	[DefaultEvent("PropertyChange")]
	public class RadioListBox : ListBoxEx
	{
		#region Events
		/// <summary>
		/// Raised when a RadioListBoxProperty changes
		/// </summary>
		[Category("RadioListBoxEx Events")]
		[Description("Raised when a RadioListBoxProperty changes")]
		public event RadioListBoxPropertyChangeEventHandler RadioListBoxPropertyChange;
		#endregion

		#region Variables
		/// <summary>
		/// Theme handle opened lazily by DrawXPThemeRadioButton; closed on WM_THEMECHANGED and in
		/// Dispose, and reopened on the next themed draw.
		/// </summary>
		private IntPtr hTheme = IntPtr.Zero;
		private bool firstTime = true;
		private ImageListEx radioButtonsImageList;
		/// <summary>
		/// Starts at 0, so the first item draws as checked before any click.
		/// </summary>
		private int checkedIndex;
		/// <summary>
		/// Fallback radio images used whenever RadioButtonsImageList is null; index 0 is unchecked,
		/// index 1 is checked.
		/// </summary>
		private ImageListEx defaultRadioButtonsImageList;
		private bool xpThemedRadioButtons;
		private bool selectCheckedItem;
		private bool checkOnSelection;
		#endregion

		#region Constructors
		/// <summary>
		/// Default Constructor
		/// </summary>
		public RadioListBox()
		{
			// The bitmap is cut into 14x14 cells, so the resource must hold the unchecked cell
			// followed by the checked cell.
			Bitmap radioButtonsBitmap = ResourceUtil.LoadBitmapResource(Type.GetType("SharpLibrary.WinControls.RadioListBox"), "SharpLibrary.Resources.Controls", "RadioImages");
			defaultRadioButtonsImageList = new ImageListEx();
			defaultRadioButtonsImageList.Image = radioButtonsBitmap;
			defaultRadioButtonsImageList.ImageSize = new Size(14, 14);
		}
		#endregion

		#region Dispose
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// The theme handle is released only on an explicit Dispose; a finalizer-driven call
			// leaves it open.
			if(disposing && hTheme != IntPtr.Zero)
			{
				UxTheme.CloseThemeData(hTheme);
			}

			base.Dispose(disposing);
		}
		#endregion

		#region Protected methods
		/// <summary>
		/// This member overrides Control.SetBoundsCore
		/// NOTE : This member overrides Control.SetBoundsCore.       
		/// </summary>
		protected override void SetBoundsCore(int x,int y,int width,int height,BoundsSpecified specified)
		{
			base.SetBoundsCore (x,y,width,height,specified);
		}

		/// <summary>
		/// Paints the list double buffered, checks items whose radio button is clicked and releases the theme on theme changes.
		/// </summary>
		protected override void WndProc(ref Message message)
		{
			if(message.Msg == (int)WindowsAPI.WM_PAINT)
			{
				// WM_PAINT is fully handled by the double-buffered path, which already calls
				// base.WndProc with the buffer DC, so it must not reach base again.
				PaintDoubleBufferedList(ref message);
				return;
			}

			bool sendMessage = true;

			if(message.Msg == (int)WindowsAPI.WM_LBUTTONDOWN)
			{
				Point position = WindowsAPI.GetPointFromLPARAM(message.LParam);
				int index = -1;

				// A click on the radio circle is swallowed so it changes the checked item without
				// changing the selection.
				sendMessage = !IsCheckBoxRectangle(position, out index);

				if(!sendMessage && index != -1)
				{					
					this.CheckedIndex = index;
				}
				
				// With SelectCheckedItem the click still reaches the list box, so the clicked item
				// is both checked and selected.
				if(selectCheckedItem)
				{
					sendMessage = true;
				}
			}
			else if(message.Msg == (int)WindowsAPI.WM_THEMECHANGED)
			{
				// Dropping the handle forces the next themed draw to reopen theme data for the new
				// theme.
				if (hTheme != IntPtr.Zero)
				{
					UxTheme.CloseThemeData(hTheme);	
					hTheme = IntPtr.Zero;
				}
			}
			
			if(sendMessage)
			{
				base.WndProc(ref message);	
			}
		}

		/// <summary>
		/// This method draws the item
		/// </summary>
		protected override void OnDrawItem(DrawItemEventArgs e)
		{
			DrawRadioListBoxItem(e);
		}

		/// <summary>
		/// Raises the VisibleChanged event.
		/// </summary>
		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged (e);

			// Item height is measured once, on the first show, because it needs a window handle
			// for Graphics.FromHwnd.
			if(this.Visible && firstTime)
			{
				firstTime = false;
				CalculateItemHeight();
			}
		}

		/// <summary>
		/// Raises the RadioListBoxPropertyChange event.
		/// </summary>
		protected virtual void OnPropertyChanged(RadioListBoxProperty property)
		{
			if(RadioListBoxPropertyChange != null)
			{
				RadioListBoxPropertyChange(this, property);
			}

			// A CheckedIndex change invalidates only the affected rectangles, not the whole list.
			if(property != RadioListBoxProperty.CheckedIndex)
			{
				Invalidate();
			}
		}
		#endregion

		#region Properties
		/// <summary>
		/// When this property is set to true an item that becomes selected will also become the currently checked item in the RadioListBox
		/// </summary>
		[DefaultValue(false), Localizable(true), Category("RadioListBox Properties"), Description("When this property is set to true an item that becomes selected will also become the currently checked item in the RadioListBox")]
		public bool CheckOnSelection
		{
			get{ return checkOnSelection; }
			
			set
			{
				if(checkOnSelection != value)
				{
					checkOnSelection = value;
					OnPropertyChanged(RadioListBoxProperty.CheckOnSelection);
				}
			}
		}
		
		/// <summary>
		/// Checking an item will also set it as the selected item
		/// </summary>
		[DefaultValue(false), Localizable(true), Category("RadioListBox Properties"), Description("Checking an item will also set it as the selected item")]
		public bool SelectCheckedItem
		{
			get{ return selectCheckedItem; }
			
			set
			{
				if(selectCheckedItem != value)
				{
					selectCheckedItem = value;
					OnPropertyChanged(RadioListBoxProperty.SelectCheckedItem);
				}
			}
		}

		/// <summary>
		/// Draw the radio buttons using the current XP theme
		/// </summary>
		[DefaultValue(false), Localizable(true), Category("RadioListBox Properties"), Description("Draw the radio buttons using the current XP theme")]
		public bool XPThemedRadioButtons
		{
			get{ return xpThemedRadioButtons; }
			
			set
			{
				if(xpThemedRadioButtons != value)
				{
					xpThemedRadioButtons = value;
					OnPropertyChanged(RadioListBoxProperty.XPThemedRadioButtons);
				}
			}
		}

		/// <summary>
		/// The currently checked item 
		/// </summary>
		[DefaultValue(0), Localizable(true), Category("RadioListBox Properties"), Description("The currently checked item")]
		public int CheckedIndex
		{
			get{ return checkedIndex; }
			
			set
			{
				// The guard tests the new value, which must be -1 or an index within the list.
				if(checkedIndex != value && value >= -1 && value < Items.Count)
				{
					int oldCheckedIndex = checkedIndex;
					checkedIndex = value;
					
					// Both the old and the new checked items are invalidated so their radio marks repaint.
					if(oldCheckedIndex >= 0 && oldCheckedIndex < Items.Count)
					{
						Rectangle itemRect = GetItemRectangle(oldCheckedIndex);
						Invalidate(itemRect);
					}
					if(checkedIndex >= 0)
					{
						Invalidate(GetItemRectangle(checkedIndex));
					}
					
					OnPropertyChanged(RadioListBoxProperty.CheckedIndex);
				}
			}
		}

		/// <summary>
		/// The image list for the RadioListBox when using custom image for the radio buttons
		/// </summary>
		[DefaultValue(null), Localizable(true), Category("RadioListBox Properties"), Description("The image list for the RadioListBox when using custom image for the radio buttons")]
		public ImageListEx RadioButtonsImageList
		{
			get{ return radioButtonsImageList; }
			
			set
			{
				if(radioButtonsImageList != value)
				{
					radioButtonsImageList = value;
					OnPropertyChanged(RadioListBoxProperty.RadioButtonsImageList);
				}
			}
		}
		#endregion
		
		#region Private/Internal methods
		/// <summary>
		/// Draw a styled listbox item
		/// </summary>
		protected void DrawRadioListBoxItem(DrawItemEventArgs e)
		{
			Graphics g = e.Graphics;
			Rectangle r = e.Bounds;

			bool selected = ((e.State & DrawItemState.Selected) > 0);

			if (e.Index != -1)
			{
				// Setting CheckedIndex while painting can invalidate a rectangle and raise the
				// change event from inside OnDrawItem.
				if(CheckOnSelection)
				{
					if(selected)
					{
						CheckedIndex = e.Index;
					}
				}

				if(selected && this.Enabled)
				{
					Color selectedbkgnd = SelectedItemBackColor;
					if(!ContainsFocus)
					{
						selectedbkgnd = SelectedItemUnfocusBackColor;
					}			

					if(EnhancedSelection != null)
					{
						EnhancedSelection.DrawSelection(g, r, Focused);
					}
					else
					{
						using (Brush brushBackground = new SolidBrush(selectedbkgnd))
						{
							g.FillRectangle(brushBackground, r.Left, r.Top, r.Width, r.Height);
						}

						if(ContainsFocus)
						{
							Color borderColor = SelectedItemBorderColor;
							
							using(Pen pen = new Pen(borderColor))
							{
								g.DrawRectangle(pen, r.Left, r.Top, r.Width - 1, r.Height - 1);
							}
						}
					}
				}
				else
				{
					if(!Enabled && selected != false && EnhancedSelection != null)
					{
						EnhancedSelection.DrawSelection(g, r, false);
					}
					else
					{
						Color backColor = BackColor;
						if(selected)
						{
							backColor = ColorUtil.VSNetControlColor;
						}

						using (Brush BackgroundColorBrush = new SolidBrush(backColor))
						{
							g.FillRectangle(BackgroundColorBrush, r.Left, r.Top, r.Width, r.Height);
						}
					}
				}

				// Items is tested because a bound DataSource may leave Items empty while
				// GetItemString still returns text.
				if(Items.Count > 0 || DataSource != null)
				{
					string text = GetItemString(e.Index);

					if(text != null)
					{
						int left = r.Left + TextLeftMargin;

						ImageListEx imageList = defaultRadioButtonsImageList;
						if(radioButtonsImageList != null)
						{
							imageList = radioButtonsImageList;
						}

						//In order for this to be a radioListBox instead of a checkListBox, we require at least two icons.  
						//The first is the unchecked, the second the for the checked
						if(imageList != null && imageList.Count >= 2)
						{
							// The radio x position is IconLeftMargin from the control edge, not
							// from r.Left. IsCheckBoxRectangle uses the same value for
							// hit-testing, so both must change together.
							left = IconLeftMargin;

							// Centres the radio vertically. With a 20 px row and a 14 px image,
							// top = r.Top + 3.
							int circleRectTop = r.Top + (r.Height - imageList.ImageSize.Height) / 2;

							int index = 0;
							if(e.Index == checkedIndex)
							{
								index = 1;
							}

							if(xpThemedRadioButtons && WindowsAPI.IsWindowsXPThemeEnabled())
							{
								Rectangle circleRect = new Rectangle(left, circleRectTop, imageList.ImageSize.Width, imageList.ImageSize.Height);
								
								DrawXPThemeRadioButton(g, circleRect, e.Index == checkedIndex);
							}
							else
							{
								if(Enabled)
								{
									imageList.DrawImage(g, left, circleRectTop, index);
								}
								else
								{
									DrawUtil.DrawFadedImage(g, imageList.GetImage(index), left, circleRectTop, .4);
								}
							}

							left = left + imageList.ImageSize.Width + IconToTextMargin;
						}

						// The item icon is taken from iconIndexHashTable, keyed by the item
						// object. Items without an entry use icon 0, and any lookup failure is
						// swallowed and also falls back to 0.
						if(ImageList != null && ImageList.Count > 0)
						{
							int imageIndex = 0;
							try
							{
								if(iconIndexHashTable.Contains(Items[e.Index]))
								{									
									imageIndex = (int)iconIndexHashTable[Items[e.Index]];
								}
							}
							catch(Exception){}

							left = left + IconLeftMargin;
							int top = r.Top + (r.Height - ImageList.ImageSize.Height)/2;

							if(Enabled)
							{
								ImageList.DrawImage(g, left, top, imageIndex);
							}
							else
							{
								DrawUtil.DrawFadedImage(g, ImageList.GetImage(imageIndex), left, top, .4);
							}

							left = left + ImageList.ImageSize.Width + IconToTextMargin;
						}

						Color textColor = ForeColor;
						if(selected)
						{
							textColor = SelectedItemForeColor;
						}
						// An unfocused selected item overrides SelectedItemForeColor, and a
						// disabled control overrides both.
						if(selected && !Focused)
						{
							textColor = SelectedItemUnfocusForeColor;
						}
						if(!Enabled)
						{
							textColor = SystemColors.ControlDark;
						}

						Size textSize = TextUtil.GetTextSize(g, text, Font);
						int top2 = r.Top + ((r.Height - textSize.Height)/2);

						Brush textColorBrush = new SolidBrush(textColor);
						try
						{
							if(Enabled)
							{
								g.DrawString(text, Font, textColorBrush, new Point(left,top2));
							}
							else
							{
								g.DrawString(text, Font, textColorBrush, new Point(left,top2));
							}
						}
						finally
						{
							if(textColorBrush != null)
							{
								textColorBrush.Dispose();
							}
						}
					}
				}
			}
		}

		private void CalculateItemHeight()
		{
			string textString = "Sample Text";

			Graphics g = Graphics.FromHwnd(Handle);
			Size textSize = TextUtil.GetTextSize(g, textString, Font);
			int adjustHeight = 0;

			//The text measurement alone is not enough for the item height, so it is increased by 2 pixels.
			int height = textSize.Height + 2;
			if(ImageList != null && ImageList.Count > 0)
			{
				height = Math.Max(height, ImageList.ImageSize.Height);
			}
			if(radioButtonsImageList != null)
			{
				height = Math.Max(height, radioButtonsImageList.ImageSize.Height);
			}
			else
			{
				height = Math.Max(height, defaultRadioButtonsImageList.ImageSize.Height);
			}

			// An odd height gets one extra pixel so (height - imageHeight) / 2 centring in
			// DrawRadioListBoxItem splits evenly for the even 14 px default images.
			if(height % 2 != 0)
			{
				adjustHeight++;
			}
			
			ItemHeight = height + (TextTopMargin + TextBottomMargin) + adjustHeight;

			if(DesignMode)
			{
				// In the designer the value is written through the property system so it is
				// serialized.
				DesignUtil.SetIntegerProperty(this, "ItemHeight", ItemHeight);
			}
		}

		private bool IsCheckBoxRectangle(Point pt, out int index)
		{
			index = -1;
			// This left value applies only when fewer than two radio images exist; with two or
			// more it becomes IconLeftMargin to match DrawRadioListBoxItem.
			int left = Bounds.Left + TextLeftMargin;
			int circleRectTop = 0;

			ImageListEx imageList = defaultRadioButtonsImageList;
			if(radioButtonsImageList != null)
			{
				imageList = radioButtonsImageList;
			}

			//In order for this to be a radioListBox instead of a checkListBox, we require at least two icons.  
			//The first is the unchecked, the second the for the checked
			if(imageList != null && imageList.Count >= 2)
			{
				left = IconLeftMargin;
			}

			for(int i = 0; i < Items.Count; i++)
			{
				Rectangle r = GetItemRectangle(i);

				if(r.Contains(pt))
				{
					// Offset is relative to the item top, so the circle rectangle adds r.Top; this
					// mirrors the drawing code's centring.
					circleRectTop = (r.Height - imageList.ImageSize.Height) / 2;

					Rectangle circleRect = new Rectangle(left, r.Top + circleRectTop, imageList.ImageSize.Width, imageList.ImageSize.Height);

					// Only the first item containing the point is checked; a hit outside its
					// circle ends the search with false.
					if(!circleRect.Contains(pt))
					{
						break;
					}

					// The old checked item and the new circle are invalidated before the index
					// changes, so both repaint with the new state.
					if(checkedIndex != -1 && checkedIndex < Items.Count)
					{
						Rectangle itemRect = GetItemRectangle(checkedIndex);
						Invalidate(itemRect, false);
					}

					Invalidate(circleRect, false);
					index = i;

					return true;
				}
			}

			return false;
		}
		#endregion

		#region Private methods
		/// <summary>
		/// Try to combat flickering the list by painting it with a double buffer
		/// </summary>
		private void PaintDoubleBufferedList(ref Message m)
		{
			PAINTSTRUCT ps;
			ps = new PAINTSTRUCT();

			WindowsAPI.BeginPaint(Handle, ref ps);

			// BeginPaint and EndPaint always pair, even when nothing is painted, so the update
			// region is validated.
			if (ps.rcPaint.Width != 0 && ps.rcPaint.Height != 0 && Width > 0 && Height > 0)
			{
				Graphics graphics = Graphics.FromHdc(ps.hdc);

				// create double buffer and get buffer graphics
				DoubleBuffer doubleBuffer = new DoubleBuffer();
				Graphics bufferGraphics = doubleBuffer.RequestBuffer(Width, Height, graphics);

				// draw standard list into the buffer
				IntPtr hdc = bufferGraphics.GetHdc();

				//Just reassign whatever hdc the original request is calling on
				m.WParam = hdc;

				// The list box paints its standard content into the buffer DC passed in WParam;
				// owner-draw items then land in the same buffer.
				base.WndProc(ref m); 

				// The HDC must be released before PaintBuffer uses the buffer graphics again.
				bufferGraphics.ReleaseHdc(hdc);

				// paint buffer & cleanup
				doubleBuffer.PaintBuffer(graphics, 0, 0);
				doubleBuffer.Dispose();
				graphics.Dispose();
			}
			
			WindowsAPI.EndPaint(Handle, ref ps);		
		}

		private void DrawXPThemeRadioButton(Graphics g, Rectangle circleRect, bool checkedButton)
		{
			if(hTheme == IntPtr.Zero)
			{
				hTheme = UxTheme.OpenThemeData(Handle, "BUTTON");
			}

			// If theme data cannot be opened, nothing is drawn for the radio button.
			if(hTheme == IntPtr.Zero)
			{
				return;
			}

			DrawState state = DrawState.Normal;
			if(!Enabled)
			{
				state = DrawState.Disable;
			}
			if(checkedButton)
			{
				// Adding 4 moves from the unchecked state to the checked state of the same kind,
				// normal or disabled, in the DrawState ordering.
				state = state + 4;
			}

			UxTheme.DrawThemedButton(hTheme, ButtonType.RadioButton, g, circleRect, state);
		}
		#endregion
	}
}
