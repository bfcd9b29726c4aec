using System;
using SharpLibrary.Designers;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Collections;
using System.Drawing;
using System.Reflection;
using System.Resources;
using System.Drawing.Design;
using System.Runtime.InteropServices;
using SharpLibrary.General;
using SharpLibrary.Win32;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
#pragma warning disable 1591 // Missing XML Comment

	/// <summary>
	/// FontComboBox implements a combobox-like control that you can use to select a font system font.
	/// </summary>
	[Designer(typeof(SharpLibrary.Designers.FontComboBoxDesigner))]
	[ToolboxItem(true)]
	public class FontComboBox : ComboBoxBase
	{
		private Bitmap trueTypeImage;
		private Bitmap openTypeImage;
		/// <summary>
		/// Kept in a field so the delegate stays reachable while native code calls it during
		/// EnumFontFamiliesEx.
		/// </summary>
		private WindowsAPI.EnumFontFamProc enumFontProc;
		private int LEFT_MARGIN = 2;
		private int IMAGE_TO_STRING_MARGIN = 4;
		private bool displayStringsUsingFamilyFont = true;
		private int initialIndex = -1;
		private Hashtable hashTable = new Hashtable();
		private bool firstTime = true;

		public FontComboBox(bool toolBarUse)
			: base(toolBarUse)
		{
			InternalConstructor();
		}

		public FontComboBox()
		{
			InternalConstructor();
		}

		private void InternalConstructor()
		{
			// Force the style change DropDownList since we don't support the editable since
			// I want the ownerdraw to be able to draw everything not the borland control not support
			// Editable combobox painting.
			DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;

			// Load all the bitmaps
			trueTypeImage = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "TrueType");
			openTypeImage = ResourceUtil.LoadBitmapResource(this.GetType(), "SharpLibrary.Resources.Controls", "OpenType");

			DrawMode = DrawMode.OwnerDrawVariable;

			// create the window
			this.CreateControl();
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated (e);

			// now populate the list of fonts
			if (firstTime == true)
			{
				firstTime = false;
				PopulateFontComboBox();
			}
		
		}

		protected override void WndProc(ref System.Windows.Forms.Message m)
		{
			// Intercept WM_SHOWWINDOW
			if (m.Msg == 0x0018)
			{
				// wparam is TRUE if the window is being shown
				bool windowCreated = ((((IntPtr)m.WParam).ToInt32() == 0) ? false : true);

				// WM_SHOWWINDOW, OnHandleCreated and OnVisibleChanged can each be the first chance
				// to fill the list; firstTime makes sure only one of them does it.
				if (windowCreated == true && firstTime == true)
				{
					firstTime = false;
					PopulateFontComboBox();
				}
			}
		
			base.WndProc (ref m);
		}

		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged (e);

			if (this.Visible == true && firstTime == true)
			{
				firstTime = false;
				PopulateFontComboBox();
			}
		}

		protected override void OnMeasureItem(MeasureItemEventArgs e)
		{
			if (e.Index != -1)
			{
				FontItem fontItem = (FontItem)this.Items[e.Index];
				string fontString = fontItem.FontFamily;

				Font theFontToUse = this.Font;
				bool dispose = false;

				if (displayStringsUsingFamilyFont == true)
				{
					// Measured at 10 points in the item's own family, the same font used to draw
					// it.
					theFontToUse = new Font(fontString, 10);
					dispose = true;
				}

				System.Drawing.Graphics gfx = Graphics.FromHwnd(this.Handle);

				Size fontSize = TextUtil.GetTextSize(gfx, fontString, theFontToUse);

				// Adds 4 px to the text height, so 16 px text gives a 20 px row.
				e.ItemHeight = fontSize.Height + 4;

				if (dispose == true)
				{
					theFontToUse.Dispose();
				}
			}
		}

		protected override void DrawComboBoxItem(Graphics g, Rectangle bounds, int index, bool selected, bool editSel)
		{
			base.DrawComboBoxItem(g, bounds, index, selected, editSel);

			// Draw the item 
			DrawFontItem(g, bounds, index, editSel, false);
		}

		protected override void DrawDisableState()
		{
			base.DrawDisableState();

			// Draw the object, but disabled since we are disabled
			Rectangle rect = this.ClientRectangle;
			Rectangle rectToDraw = new Rectangle(rect.Left, rect.Top, rect.Width, rect.Height);
			// Shrinks the client area by 3 px on each side to stay inside the border; 120x22
			// becomes 114x16 at (3,3).
			rectToDraw.Inflate(-3, -3);

			using (Graphics g = this.CreateGraphics())
			{
				DrawFontItem(g, rectToDraw, SelectedIndex, true, true);	
			}
		}

		#region Properties
		/// <summary>
		/// This should be the Items collection of the ComboBox. Colleciton of SystemFontItems
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public new ObjectCollection Items
		{
			get
			{
				return base.Items;
			}
		}

		/// <summary>
		/// Gets and sets the state of dropdown for the item
		/// </summary>
		[Browsable(false),
		Description("DropDownStyle for the FontComboBox. Always DropDownList"),
		DefaultValue(typeof(ComboBoxStyle), "DropDownList")]
		public new ComboBoxStyle DropDownStyle
		{
			get
			{
				return base.DropDownStyle;
			}
			set
			{
				// Other styles are ignored, since the list is fully owner-drawn.
				if (value == ComboBoxStyle.DropDownList)
				{
					base.DropDownStyle = value;
				}
			}
		}

		/// <summary>
		/// Flag if string should be displayed using the family font instead of the font for the control itself
		/// </summary>
		[
		Description("Flag if string should be displayed using the family font instead of the font for the control itself"),
		Localizable(true),
		Category("ComboBox Properties"),
		DefaultValue((true))
		]
		public bool DisplayStringsUsingFamilyFont
		{
			get
			{
				return displayStringsUsingFamilyFont;
			}

			set
			{
				displayStringsUsingFamilyFont = value;
				// Recreating the handle makes every item be measured again with the new setting.
				// firstTime is already false, so the fonts are not enumerated again.
				this.RecreateHandle();
			}
		}
		
		/// <summary>
		/// Allows a to select the index of the current element from the IDE designer
		/// </summary>
		[
		Description("Allows a to select the index of the current element from the IDE designer"),
		Browsable(true),
		Localizable(true),
		Category("ComboBox Properties"),
		DefaultValue(0),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)
		]
		public override int SelectedIndex
		{
			get
			{
				return base.SelectedIndex;
			}

			// An index past the current count is kept in initialIndex and applied once the fonts
			// are loaded. For example, 5 set before loading takes effect only if at least 6 fonts
			// are found. Negative values go straight to the base.
			set
			{
				// this is needed since we don't have the windows open until we are visible
				if (value < this.Items.Count)
				{
					base.SelectedIndex = value;
				}
				else
				{
					initialIndex = value;
				}
			}
		}
#endregion

		internal void PopulateFontComboBox()
		{
			if (Items.Count == 0)
			{
				InsertFontItems();

				// do we need to set the select index
				if (initialIndex != -1 && initialIndex < Items.Count)
				{
					SelectedIndex = initialIndex;
				}

				// Falls back to the first font so a populated list always has a selection.
				if (SelectedIndex == -1)
				{
					SelectedIndex = 0;
				}
			}
		}

		private void DrawFontItem(Graphics g, Rectangle bounds, int index, bool editSel, bool disable)
		{
			// Draw the item 
			if (index != -1)
			{
				FontItem fontItem = (FontItem)Items[index];
				string fontString = fontItem.FontFamily;
				Font theFontToUse = this.Font;

				bool dispose = false;

				// The edit area and the disabled drawing use the control font.
				if (displayStringsUsingFamilyFont == true && editSel == false)
				{
					theFontToUse = new Font(fontString, 10);
					dispose = true;
				}

				// Get the bitmaps sizes
				int imageCX = trueTypeImage.Width;
				int imageCY = trueTypeImage.Height;

				int imageLeft = bounds.Left + LEFT_MARGIN;
				// Centres the icon vertically; a 20 px row and a 16 px image give an offset of 2.
				int imageTop = bounds.Top + ((bounds.Height - imageCY) / 2);

				// Need to figure out the type of font and draw accordingly
				if (fontItem.FontType == FontType.TrueType)
				{
					Bitmap imageToDraw = trueTypeImage;

					if (disable == true)
					{
						// Black pixels of the TrueType icon are drawn in mid grey.
						DrawUtil.DrawSwappedColorBitmap(g, Color.Black, Color.FromArgb(128, 128, 128), imageLeft, imageTop, imageToDraw);
					}
					else
					{
						g.DrawImage(imageToDraw, imageLeft, imageTop);
					}
				}
				else if (fontItem.FontType == FontType.OpenType)
				{
					Bitmap imageToDraw = openTypeImage;

					if (disable == true)
					{
						DrawUtil.DrawImageDisabled(g, imageToDraw, imageLeft, imageTop, imageCX, imageCY);
					}
					else
					{
						g.DrawImage(imageToDraw, imageLeft, imageTop);
					}
				}                 

				bool symbol = fontItem.Symbol;

				Size textSizeFamilyFont = TextUtil.GetTextSize(g, fontString, theFontToUse);
				imageLeft += imageCX + IMAGE_TO_STRING_MARGIN;
				// Math.Abs keeps the offset non-negative. For a 20 px row and 26 px text it is 3,
				// so the text starts 3 px below the top and runs past the bottom.
				imageTop = bounds.Top + ( Math.Abs(bounds.Height - textSizeFamilyFont.Height) / 2);

				Color textColor = this.ForeColor;

				if (disable == true)
				{
					textColor = base.DisableTextColor;
				}

				using(Brush textBrush = new SolidBrush(textColor))	
				{

					// The disabled path always passes editSel true, so this branch runs only when
					// enabled. A symbol font's name is unreadable in its own glyphs, so the name
					// uses the control font and sample letters follow in the symbol font.
					if (symbol == true && displayStringsUsingFamilyFont == true && editSel == false)
					{
						// the name
						Size textSizeSelectedFont = TextUtil.GetTextSize(g, fontString, this.Font);
						imageTop = bounds.Top + ( Math.Abs(bounds.Height - textSizeSelectedFont.Height) / 2);
						g.DrawString(fontString, this.Font, SystemBrushes.ControlText, new Point(imageLeft, imageTop));
						imageLeft += textSizeSelectedFont.Width;

						// the symbols
						imageTop = bounds.Top + ( Math.Abs(bounds.Height - textSizeFamilyFont.Height) / 2);
						// The sample starts after the name's width plus an 8 px gap.
						imageLeft += IMAGE_TO_STRING_MARGIN * 2;
						g.DrawString("ABCDEFGHIJ", theFontToUse, textBrush, imageLeft, imageTop);
					}
					else
					{
						g.DrawString(fontString, theFontToUse, textBrush, imageLeft, imageTop);
					}
				}

				// needed for the font
				if (dispose == true)
				{
					theFontToUse.Dispose();
				}
			}
		}

		

		private void InsertFontItems()
		{
			// now populate it
			IntPtr desktopDC = WindowsAPI.GetDC(IntPtr.Zero);

			// Initially callback for each fontfamilyname in the system
			// Create an instance of our callback delegate.
			enumFontProc = new WindowsAPI.EnumFontFamProc(OnEnumerateFontFamily);
		
			// set the log font to default charset
			LOGFONT logFont = new LOGFONT();  // filling fields of the LOGFONT structure

			// DEFAULT_CHARSET asks for faces in every charset, which is why the callback drops
			// duplicate names.
			logFont.lfCharSet = (byte)FontCharSet.DEFAULT_CHARSET;
			logFont.lfPitchAndFamily = 0;
			logFont.fFaceName = "\0"; // filling fields of the LOGFONT structure

			// Enumerate all fonts here and insert into our sorted Array List
			WindowsAPI.EnumFontFamiliesEx(desktopDC, ref logFont, enumFontProc, IntPtr.Zero, 0);
			
			// The callbacks have all run by the time EnumFontFamiliesEx returns, so the table is
			// complete here.
			WindowsAPI.ReleaseDC(IntPtr.Zero, desktopDC);

			// convert the hash table into a sorted array so we can add them into the control
			// and be in order.
			FontItem [] items = new FontItem[hashTable.Count];
			hashTable.Values.CopyTo(items, 0);
			// Hashtable order is unspecified, so the items are sorted by FontItem's own comparison
			// before they are added.
			Array.Sort(items);
			
			for(int loop = 0; loop < items.Length; loop++)
			{
				Items.Add(items[loop]);
			}
		}

		/// <summary>
		/// This function handles the callback notification from Windows when you start enumerating fonts
		/// in the system. Windows returns a LOGFONT structure with information about the attributes of
		/// the font and a TEXTMETRIC structure with some metrics about the font.
		/// Since fonts in WIN32 API are applicable to the type of the device supporting them,
		/// there are three types of fonts represented by us in this function: Device, Raster, and TrueType
		/// you can use lfPitchAndFamily if you need information about what family the font belongs to.
		/// </summary>
		/// <param name="pEnumLogFont">LogFont structure.</param>
		/// <param name="pNewTextMetric">Metric structure.</param>
		/// <param name="type">Font type</param>
		/// <param name="lParam">Description</param>
		/// <returns>Return 1 to this function to continue enumerating fonts till it is
		/// finished.</returns>
		[System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")]
		private int OnEnumerateFontFamily( IntPtr pEnumLogFont, // pointer to logical-font data
			IntPtr pNewTextMetric, // pointer to physical-font data
			int type, // type of font
			IntPtr lParam) // application-defined data
		{
			// convert the pEnumLogFont pointer into the managed structure
			ENUMLOGFONTEX LogFont = (ENUMLOGFONTEX)Marshal.PtrToStructure(pEnumLogFont, typeof(ENUMLOGFONTEX));
			NEWTEXTMETRICEX otmpMetric = (NEWTEXTMETRICEX)Marshal.PtrToStructure(pNewTextMetric,
				typeof(NEWTEXTMETRICEX));

			//
			// determine the kind of font being enumerated using the FONTTYPE flags
			//
			FontType fontType = FontType.None;
			string fontName = LogFont.elfLogFont.fFaceName;

			// is this a device font?
			if( (type & WindowsAPI.DEVICE_FONTTYPE) != 0 )
			{
				fontType = FontType.Device;
			}
			
			// is this a raster font?
			else if( (type & WindowsAPI.RASTER_FONTTYPE) != 0 )
			{
				fontType = FontType.Raster;
			}

			// is this a truetype font?
			else if( (type & WindowsAPI.TRUETYPE_FONTTYPE) != 0 )
			{
				fontType = FontType.TrueType;
			}

			// lets see if it is OpenType
			uint flags = (uint)otmpMetric.ntmTm.ntmFlags;
			// This runs after the type checks, so when this bit is set the entry counts as
			// OpenType whatever type was found above.
			if( (flags & 0x40000u ) != 0 )
			{
				fontType = FontType.OpenType;
	        }
			
			// Supports Symbol?
			bool symbol = false;
			
			if( LogFont.elfScript == "Symbol" )
			{
				symbol = true;
			}

			// lets create a instance of FontFamily, if we can create
			// a font family for the corresponding fontname then we will
			// attempt to support it, otherwise it can't be used.
			FontFamily family = null;

			// Note if the font name begins with '@', it is not a base
			// font, but rather a rotated version of the normal font.
			// Pretty useless info indeed unless you are an Asian exec
			// That reads veritcally instead of horizaontally
			int indexToAdd = fontName.IndexOf('@');

			if (indexToAdd != -1)
			{
				fontName = fontName.Remove(indexToAdd, 1);
			}

			// Device and raster fonts are never added.
			if (fontType == FontType.OpenType || fontType == FontType.TrueType)
			{
				try
				{
					// Faces that GDI+ cannot load as a family are skipped.
					family = new FontFamily(fontName);
				}
				catch (Exception)
				{
					family = null;
				}

				// so we can create a font, seems to work fine
				// dont' support it if the name is a dup,
				// have we already put the regular font style for this family and 
				// only with the regular style
				if (hashTable.Contains(fontName) == false && 
					fontName[0] != '@' && 
					family != null && 
					family.IsStyleAvailable(FontStyle.Regular) == true)
				{
					// The same face can be reported more than once, for example once per charset,
					// or again after its '@' is stripped. Only the first report is kept, so its
					// type and symbol flag win.
					hashTable.Add(fontName, new FontItem( fontName, fontType, symbol));
				}
			}
			
			// Nonzero keeps the enumeration going.
			return 1;
		}
	} // class FontComboBox

#pragma warning restore 1591 // Missing XML Comment
} // namespace
