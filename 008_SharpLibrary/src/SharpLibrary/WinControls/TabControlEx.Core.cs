using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

using SharpLibrary.Collections;
using SharpLibrary.General;
using SharpLibrary.Menus;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A tab control whose pages are TabPageEx controls: its fields, properties and events, the
	/// layout of the tab strip and the pages, the drawing of one tab, and the mouse and keyboard
	/// input. The drawing of the strip, the rows and the glyphs, and the keyboard navigation, are
	/// in the other parts of the class.
	/// </summary>
	[DefaultEvent("TabChange"), DefaultProperty("TabPages")]
	public partial class TabControlEx
	{
		#region Fields
		/// <summary>
		/// The gap, in pixels, between the outer edge of the strip and the outermost row of tabs;
		/// the two pixels on the page side of the strip hold the line under the tabs.
		/// </summary>
		private readonly int TAB_AREA_TOP_MARGIN = 1;
		private const int TAB_TEXT_MARGIN = 6;
		private const int TAB_VERTICAL_MARGIN = 3;
		private const int ICON_TO_TEXT_MARGIN = 3;
		private const int GLYPH_SIZE = 14;

		private TabPageExCollection tabPages;
		private int selectedTabIndex = -1;
		private TabsStyle tabsStyle = TabsStyle.Standard;
		private TabsLocation tabsLocation = TabsLocation.Top;
		private TabsFitting tabsFitting = TabsFitting.ShrinkTabs;
		private ImageListEx imageList;
		private bool showText = true;
		private bool showClose = true;
		private bool horizontalText;
		private bool leftTabsTop;
		private bool enableExtendedTabKeyNavigation;
		private bool keyboardTabsNavigation;
		private bool forceTabKeyFocus;
		private bool drawDocumentMultilineSeparators = true;
		private bool automaticOneNoteTabPageBackColor = true;
		private int firstTabMargin = 3;
		private int fixedWidth = 100;
		private PopupMenu tabControlContextMenu;

		private Color fixedSingleBorderColor = Color.Empty;
		private Color office2003TabStartGradient = Color.Empty;
		private Color office2003TabEndGradient = Color.Empty;
		private Color office2003SelectedTabStartGradient = Color.Empty;
		private Color office2003SelectedTabEndGradient = Color.Empty;
		private Color xpThemeBorderColor = Color.Empty;
		private OneNoteColors oneNoteCustomColors;

		// layout state: the width every tab takes (-1: its own), the rows of the MultiLine layout
		// and the scroll position of the ShowArrows and FixedWidth layouts
		private int tabWidth = -1;
		private ArrayList multilineRows;
		private int numberOfMutilineRows = 1;
		private bool needRowTableCalculation = true;
		private bool calculatingRowsTable;
		private int[] pageWidthArray;
		private int tabExtraWidth;
		private int lastTabRemainder;
		private int drawingRowIndex;
		private int firstVisiblePageIndex;
		private int lastVisiblePageIndex;
		private bool initialized = true;
		private bool updateTabPageVisibility = true;
		private bool syncingPages;
		private bool focusCues;

		// glyphs: the scroll arrows and the close button of the ShowArrows and FixedWidth layouts
		private ImageListEx glyphsImageList;
		private ImageListEx office2003GlyphsImageList;
		private bool updateGlyphsImageList = true;
		private Rectangle closeRect = Rectangle.Empty;
		private Rectangle leftArrowRect = Rectangle.Empty;
		private Rectangle rightArrowRect = Rectangle.Empty;
		private TabControlHit currentGlyphHit = TabControlHit.None;
		private bool mouseButtonDownOnGlyph;
		private bool drawingGlyphBackground;

		// the tooltips of the tabs (TabPageEx.TabTooltip)
		private ToolTipEx tooltip;
		private Timer showToolTipTimer;
		private Timer hideToolTipTimer;
		private bool tooltipActive;
		private int toolTipTargetTabIndex = -1;
		private int indexThatFiredTimer = -1;

		private static readonly StringFormat tabTextFormat = CreateTabTextFormat();
		#endregion

		#region Events
		[Category("TabControlEx Events"), Description("Raised when a TabControlExProperty changes")]
		public event TabControlExPropertyChangedHandler PropertyChanged;

		[Category("TabControlEx Events"), Description("Raised when another page has been selected")]
		public event TabControlExTabChangeEventHandler TabChange;

		[Category("TabControlEx Events"), Description("Raised before a page is closed by its close button; the handler may keep it open")]
		public event TabControlExTabValidateTabClosingHandler ValidateTabClosing;

		[Category("TabControlEx Events"), Description("Raised before the context menu of a tab opens")]
		public event TabControlExTabContextMenuHandler TabContextMenu;
		#endregion

		#region Constructor
		public TabControlEx()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer |
				ControlStyles.ResizeRedraw | ControlStyles.Selectable | ControlStyles.SupportsTransparentBackColor, true);

			tabPages = new TabPageExCollection(this);
			multilineRows = new ArrayList();
			multilineRows.Add(new TabsRowHelper(0));
			oneNoteCustomColors = ColorUtil.GetOneNoteColors(TabsStyle.OneNote, 0);
			if (WindowsAPI.IsWindowsXPThemeEnabled())
				xpThemeBorderColor = VisualStyleInformation.TextControlBorder;

			showToolTipTimer = new Timer();
			showToolTipTimer.Interval = 500;
			showToolTipTimer.Tick += new EventHandler(OnShowToolTip);
			hideToolTipTimer = new Timer();
			hideToolTipTimer.Interval = 5000;
			hideToolTipTimer.Tick += new EventHandler(OnHideToolTip);

			Size = new Size(200, 100);
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				showToolTipTimer.Dispose();
				hideToolTipTimer.Dispose();
				if (tooltip != null)
					tooltip.Dispose();
			}
			base.Dispose(disposing);
		}

		private static StringFormat CreateTabTextFormat()
		{
			StringFormat format = new StringFormat(StringFormatFlags.NoWrap);
			format.Alignment = StringAlignment.Near;
			format.LineAlignment = StringAlignment.Center;
			format.Trimming = StringTrimming.EllipsisCharacter;
			format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;
			return format;
		}
		#endregion

		#region Properties
		[Category("TabControlEx Properties"), Description("The pages of the tab control"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TabPageExCollection TabPages
		{
			get { return tabPages; }
		}

		[Category("TabControlEx Properties"), Description("Index of the selected page, -1 for none"), DefaultValue(-1)]
		public int SelectedTabIndex
		{
			get { return selectedTabIndex; }
			set
			{
				if (value == selectedTabIndex || value < -1 || value >= tabPages.Count)
					return;
				// a Validating handler of the page being left may keep it selected
				if (selectedTabIndex != -1 && selectedTabIndex < tabPages.Count && tabPages[selectedTabIndex].InvokeOnValidating())
					return;

				selectedTabIndex = value;
				if (value != -1)
				{
					if (IsMultiRowLayout() && !IsOneNoteTabStyle())
						MoveRowToFront(GetRowIndex(value));
					if (IsScrollableTabsStyle() && value < FirstVisiblePageIndex)
						FirstVisiblePageIndex = value;
				}
				DoUpdateTabPagesVisibility(true);
				UpdateSelectedTabPageBackground();
				OnPropertyChanged(TabControlExProperty.SelectedTabIndex);
				OnTabChange(SelectedTab);
			}
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public TabPageEx SelectedTab
		{
			get { return selectedTabIndex == -1 ? null : tabPages[selectedTabIndex]; }
			set { SelectedTabIndex = tabPages.IndexOf(value); }
		}

		[Category("TabControlEx Properties"), Description("How the tabs are drawn"), DefaultValue(TabsStyle.Standard)]
		public TabsStyle TabsStyle
		{
			get { return tabsStyle; }
			set
			{
				if (tabsStyle != value)
				{
					tabsStyle = value;
					updateGlyphsImageList = true;
					UpdateLayout();
					OnPropertyChanged(TabControlExProperty.TabsStyle);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("The side of the control the tabs are on"), DefaultValue(TabsLocation.Top)]
		public TabsLocation TabsLocation
		{
			get { return tabsLocation; }
			set
			{
				if (tabsLocation != value)
				{
					tabsLocation = value;
					UpdateLayout();
					OnPropertyChanged(TabControlExProperty.TabsLocation);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("How the tabs share the strip when they do not fit it"), DefaultValue(TabsFitting.ShrinkTabs)]
		public TabsFitting TabsFitting
		{
			get { return tabsFitting; }
			set
			{
				if (tabsFitting != value)
				{
					tabsFitting = value;
					FirstVisiblePageIndex = 0;
					UpdateLayout();
					OnPropertyChanged(TabControlExProperty.TabsFitting);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Images of the tabs, by TabPageEx.ImageIndex"), DefaultValue(null)]
		public ImageListEx ImageList
		{
			get { return imageList; }
			set
			{
				if (imageList != value)
				{
					imageList = value;
					UpdateLayout();
					OnPropertyChanged(TabControlExProperty.ImageList);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Draws the titles of the tabs"), DefaultValue(true)]
		public bool ShowText
		{
			get { return showText; }
			set
			{
				if (showText != value)
				{
					showText = value;
					UpdateLayout();
					OnPropertyChanged(TabControlExProperty.ShowText);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Shows the button that closes the selected page, beside the scroll arrows"), DefaultValue(true)]
		public bool ShowClose
		{
			get { return showClose; }
			set
			{
				if (showClose != value)
				{
					showClose = value;
					OnPropertyChanged(TabControlExProperty.ShowClose);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Tabs on the left or right side write their titles horizontally"), DefaultValue(false)]
		public bool HorizontalText
		{
			get { return horizontalText; }
			set
			{
				if (horizontalText != value)
				{
					horizontalText = value;
					UpdateLayout();
					OnPropertyChanged(TabControlExProperty.HorizontalText);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Left tabs with horizontal titles run from the top down"), DefaultValue(false)]
		public bool LeftTabsTop
		{
			get { return leftTabsTop; }
			set
			{
				if (leftTabsTop != value)
				{
					leftTabsTop = value;
					UpdateLayout();
					OnPropertyChanged(TabControlExProperty.LeftTabsTop);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Tab and Shift+Tab at the last or first control of a page move to the next or previous page"), DefaultValue(false)]
		public bool EnableExtendedTabKeyNavigation
		{
			get { return enableExtendedTabKeyNavigation; }
			set
			{
				if (enableExtendedTabKeyNavigation != value)
				{
					enableExtendedTabKeyNavigation = value;
					OnPropertyChanged(TabControlExProperty.EnableExtendedTabKeyNavigation);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("The focus stays on the tabs when a page is selected, so the keys go on moving between tabs"), DefaultValue(false)]
		public bool KeyboardTabsNavigation
		{
			get { return keyboardTabsNavigation; }
			set
			{
				if (keyboardTabsNavigation != value)
				{
					keyboardTabsNavigation = value;
					OnPropertyChanged(TabControlExProperty.KeyboardTabsNavigation);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Pages take the fill colour of their OneNote-style tab"), DefaultValue(true)]
		public bool AutomaticOneNoteTabPageBackColor
		{
			get { return automaticOneNoteTabPageBackColor; }
			set
			{
				if (automaticOneNoteTabPageBackColor != value)
				{
					automaticOneNoteTabPageBackColor = value;
					foreach (TabPageEx page in tabPages)
						page.Invalidate();
					OnPropertyChanged(TabControlExProperty.AutomaticOneNoteTabPageBackColor);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("The colours of the OneNoteCustom style"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public OneNoteColors OneNoteCustomColors
		{
			get { return oneNoteCustomColors; }
			set
			{
				if (value != null && oneNoteCustomColors != value)
				{
					oneNoteCustomColors = value;
					foreach (TabPageEx page in tabPages)
						page.Invalidate();
					Invalidate();
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Separates the rows of Document-style tabs with a line"), DefaultValue(true)]
		public bool DrawDocumentMultilineSeparators
		{
			get { return drawDocumentMultilineSeparators; }
			set
			{
				if (drawDocumentMultilineSeparators != value)
				{
					drawDocumentMultilineSeparators = value;
					OnPropertyChanged(TabControlExProperty.DrawDocumentMultilineSeparators);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Space before the first tab in the ShowArrows and FixedWidth layouts"), DefaultValue(3)]
		public int FirstTabMargin
		{
			get { return firstTabMargin; }
			set
			{
				if (firstTabMargin != value && value >= 0)
				{
					firstTabMargin = value;
					OnPropertyChanged(TabControlExProperty.FirstTabMargin);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Width of the tabs in the FixedWidth layout, for pages without a TabFixedWidth"), DefaultValue(100)]
		public int FixedWidth
		{
			get { return fixedWidth; }
			set
			{
				if (fixedWidth != value && value > 0)
				{
					fixedWidth = value;
					UpdateLayout();
					OnPropertyChanged(TabControlExProperty.FixedWidth);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Menu shown by a right click on a tab"), DefaultValue(null)]
		public PopupMenu TabControlContextMenu
		{
			get { return tabControlContextMenu; }
			set
			{
				if (tabControlContextMenu != value)
				{
					tabControlContextMenu = value;
					OnPropertyChanged(TabControlExProperty.TabControlContextMenu);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Colour of the FixedSingle border; empty draws the window frame colour")]
		public Color FixedSingleBorderColor
		{
			get { return fixedSingleBorderColor; }
			set
			{
				if (fixedSingleBorderColor != value)
				{
					fixedSingleBorderColor = value;
					OnPropertyChanged(TabControlExProperty.FixedSingleBorderColor);
				}
			}
		}

		private bool ShouldSerializeFixedSingleBorderColor()
		{
			return fixedSingleBorderColor != Color.Empty;
		}

		[Category("TabControlEx Properties"), Description("Gradient start of the Office2003 tabs; empty takes the Office 2003 blue")]
		public Color Office2003TabStartGradient
		{
			get { return office2003TabStartGradient; }
			set
			{
				if (office2003TabStartGradient != value)
				{
					office2003TabStartGradient = value;
					updateGlyphsImageList = true;
					OnPropertyChanged(TabControlExProperty.Office2003TabStartGradient);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Gradient end of the Office2003 tabs; empty takes the Office 2003 blue")]
		public Color Office2003TabEndGradient
		{
			get { return office2003TabEndGradient; }
			set
			{
				if (office2003TabEndGradient != value)
				{
					office2003TabEndGradient = value;
					updateGlyphsImageList = true;
					OnPropertyChanged(TabControlExProperty.Office2003TabEndGradient);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Gradient start of the selected Office2003 tab")]
		public Color Office2003SelectedTabStartGradient
		{
			get { return office2003SelectedTabStartGradient != Color.Empty ? office2003SelectedTabStartGradient : ColorUtil.GetOffice2003ButtonGradientStartColor(DrawState.Normal); }
			set
			{
				if (office2003SelectedTabStartGradient != value)
				{
					office2003SelectedTabStartGradient = value;
					OnPropertyChanged(TabControlExProperty.Office2003SelectedTabStartGradient);
				}
			}
		}

		[Category("TabControlEx Properties"), Description("Gradient end of the selected Office2003 tab")]
		public Color Office2003SelectedTabEndGradient
		{
			get { return office2003SelectedTabEndGradient != Color.Empty ? office2003SelectedTabEndGradient : ColorUtil.GetOffice2003ButtonGradientEndColor(DrawState.Normal); }
			set
			{
				if (office2003SelectedTabEndGradient != value)
				{
					office2003SelectedTabEndGradient = value;
					OnPropertyChanged(TabControlExProperty.Office2003SelectedTabEndGradient);
				}
			}
		}

		private bool ShouldSerializeOffice2003TabStartGradient() { return office2003TabStartGradient != Color.Empty; }
		private bool ShouldSerializeOffice2003TabEndGradient() { return office2003TabEndGradient != Color.Empty; }
		private bool ShouldSerializeOffice2003SelectedTabStartGradient() { return office2003SelectedTabStartGradient != Color.Empty; }
		private bool ShouldSerializeOffice2003SelectedTabEndGradient() { return office2003SelectedTabEndGradient != Color.Empty; }

		/// <summary>
		/// Set by a page whose Shift+Tab leaves its first control for the previous page, so that
		/// the key that then reaches the tab control counts as a Tab key.
		/// </summary>
		internal bool ForceTabKeydFocus
		{
			get { return forceTabKeyFocus; }
			set { forceTabKeyFocus = value; }
		}

		/// <summary>
		/// The first page drawn in the ShowArrows and FixedWidth layouts; the scroll arrows move
		/// it. Set while painting, so it does not repaint.
		/// </summary>
		private int FirstVisiblePageIndex
		{
			get { return firstVisiblePageIndex; }
			set { firstVisiblePageIndex = value; }
		}

		/// <summary>
		/// The last page the tabs reached when they were last drawn.
		/// </summary>
		private int LastVisiblePageIndex
		{
			get { return lastVisiblePageIndex; }
			set { lastVisiblePageIndex = value; }
		}

		/// <summary>
		/// Left tabs with horizontal titles that run from the top down, as right tabs do.
		/// </summary>
		private bool ShouldForceLeftTabsTop
		{
			get { return tabsLocation == TabsLocation.Left && IsHorizontalText() && leftTabsTop; }
		}
		#endregion

		#region Layout
		/// <summary>
		/// The height of one row of tabs: the text or the tallest image, with a margin above and
		/// below.
		/// </summary>
		private int GetTabHeight()
		{
			int height = Font.Height;
			if (imageList != null)
				height = Math.Max(height, imageList.ImageSize.Height);
			return height + 2 * TAB_VERTICAL_MARGIN;
		}

		/// <summary>
		/// True when the MultiLine layout has more than one row.
		/// </summary>
		private bool IsMultiRowLayout()
		{
			return tabsFitting == TabsFitting.MultiLine && !IsHorizontalText() && numberOfMutilineRows > 1 && multilineRows != null && multilineRows.Count > 1;
		}

		/// <summary>
		/// The thickness of the tab strip, counted across the tabs: the rows, the margin on the
		/// outer side and the two pixels under the tabs.
		/// </summary>
		private int TabsAreaHeight
		{
			get
			{
				if (tabsStyle == TabsStyle.None)
					return 0;
				int rows = IsMultiRowLayout() ? multilineRows.Count : 1;
				return rows * GetTabHeight() + TAB_AREA_TOP_MARGIN + 2;
			}
		}

		/// <summary>
		/// The thickness of a strip on the left or right side: as for the others, unless the titles
		/// are horizontal, when it is the widest tab.
		/// </summary>
		private int TabsAreaWidth
		{
			get
			{
				if (tabsStyle == TabsStyle.None)
					return 0;
				if (IsHorizontalText())
					return GetGreatestTabWidth() + TAB_AREA_TOP_MARGIN + 2;
				return TabsAreaHeight;
			}
		}

		/// <summary>
		/// The tab strip, along the side of the control given by TabsLocation.
		/// </summary>
		private Rectangle TabsArea
		{
			get
			{
				Rectangle cr = ClientRectangle;
				switch (tabsLocation)
				{
					case TabsLocation.Bottom:
						return new Rectangle(cr.Left, cr.Bottom - TabsAreaHeight, cr.Width, TabsAreaHeight);
					case TabsLocation.Left:
						return new Rectangle(cr.Left, cr.Top, TabsAreaWidth, cr.Height);
					case TabsLocation.Right:
						return new Rectangle(cr.Right - TabsAreaWidth, cr.Top, TabsAreaWidth, cr.Height);
					default:
						return new Rectangle(cr.Left, cr.Top, cr.Width, TabsAreaHeight);
				}
			}
		}

		/// <summary>
		/// The rest of the control: the pages and the border around them.
		/// </summary>
		private Rectangle PageArea
		{
			get
			{
				Rectangle cr = ClientRectangle;
				Rectangle tabsArea = TabsArea;
				switch (tabsLocation)
				{
					case TabsLocation.Bottom:
						return new Rectangle(cr.Left, cr.Top, cr.Width, cr.Height - tabsArea.Height);
					case TabsLocation.Left:
						return new Rectangle(tabsArea.Right, cr.Top, cr.Width - tabsArea.Width, cr.Height);
					case TabsLocation.Right:
						return new Rectangle(cr.Left, cr.Top, cr.Width - tabsArea.Width, cr.Height);
					default:
						return new Rectangle(cr.Left, tabsArea.Bottom, cr.Width, cr.Height - tabsArea.Height);
				}
			}
		}

		/// <summary>
		/// The band between the line under the tabs and the pages.
		/// </summary>
		private Rectangle GetTabsToTabPagesArea(Rectangle tabsArea)
		{
			switch (tabsLocation)
			{
				case TabsLocation.Bottom:
					return new Rectangle(tabsArea.Left, tabsArea.Top, tabsArea.Width, TAB_AREA_TOP_MARGIN);
				case TabsLocation.Left:
					return new Rectangle(tabsArea.Right - 2, tabsArea.Top, 2, tabsArea.Height);
				case TabsLocation.Right:
					return new Rectangle(tabsArea.Left, tabsArea.Top, TAB_AREA_TOP_MARGIN, tabsArea.Height);
				default:
					return new Rectangle(tabsArea.Left, tabsArea.Bottom - 2, tabsArea.Width, 2);
			}
		}

		private bool HasHorizontalTabs()
		{
			return tabsLocation == TabsLocation.Top || tabsLocation == TabsLocation.Bottom;
		}

		/// <summary>
		/// The raised frames, whose light and dark edges the tab strip carries on under the tabs.
		/// </summary>
		private bool IsSpecialBorder()
		{
			return BorderStyleEx == BorderStyleEx.ModalFrame || BorderStyleEx == BorderStyleEx.ThickFrame || BorderStyleEx == BorderStyleEx.RaisedFrame;
		}

		/// <summary>
		/// The length of a tab along the strip: its image and title with a margin on each side, or
		/// its fixed width. With horizontal titles on a side strip this is the width of the strip.
		/// </summary>
		private int GetTabWidth(Graphics g, TabPageEx page)
		{
			if (page.TabFixedWidth >= 0)
				return page.TabFixedWidth;
			if (tabsFitting == TabsFitting.FixedWidth && !IsHorizontalText())
				return fixedWidth;

			int width = 2 * TAB_TEXT_MARGIN;
			bool hasImage = imageList != null && page.ImageIndex >= 0 && page.ImageIndex < imageList.Count;
			if (hasImage)
				width += imageList.ImageSize.Width;
			if (showText && page.Title.Length > 0)
			{
				width += (int)Math.Ceiling(g.MeasureString(page.Title, Font, int.MaxValue, tabTextFormat).Width);
				if (hasImage)
					width += ICON_TO_TEXT_MARGIN;
			}
			if (IsOneNoteTabStyle() && !IsHorizontalText())
				width += GetTabHeight() / 2;
			return width;
		}

		private int GetGreatestTabWidth()
		{
			int width = 0;
			using (Graphics g = CreateGraphics())
			{
				foreach (TabPageEx page in tabPages)
				{
					if (!page.HideTab)
						width = Math.Max(width, GetTabWidth(g, page));
				}
			}
			return width;
		}

		private int GetUnhiddenTabPageCount()
		{
			int count = 0;
			foreach (TabPageEx page in tabPages)
			{
				if (!page.HideTab)
					count++;
			}
			return count;
		}

		/// <summary>
		/// The room along the strip for the tabs.
		/// </summary>
		private int GetTabsLength()
		{
			return (HasHorizontalTabs() ? ClientRectangle.Width : ClientRectangle.Height) - 2;
		}

		/// <summary>
		/// True when all the tabs fit the strip at their own widths; otherwise tabWidth is the
		/// width each tab gets when they share the strip.
		/// </summary>
		private bool CanTabsFit(Graphics g, out int tabWidth)
		{
			int required = 0;
			foreach (TabPageEx page in tabPages)
			{
				if (!page.HideTab)
					required += GetTabWidth(g, page);
			}
			int count = GetUnhiddenTabPageCount();
			tabWidth = count > 0 ? GetTabsLength() / count : -1;
			return required <= GetTabsLength();
		}

		/// <summary>
		/// The widths of the pages' tabs, measured for the rows of the MultiLine layout; measured
		/// again when the pages changed since.
		/// </summary>
		private int[] GetPageWidths()
		{
			if (pageWidthArray == null || pageWidthArray.Length != tabPages.Count)
			{
				pageWidthArray = new int[tabPages.Count];
				using (Graphics g = CreateGraphics())
				{
					for (int i = 0; i < tabPages.Count; i++)
						pageWidthArray[i] = GetTabWidth(g, tabPages[i]);
				}
			}
			return pageWidthArray;
		}

		/// <summary>
		/// The length of the visible tabs of the pages from startIndex to endIndex.
		/// </summary>
		private int GetRowWidth(int startIndex, int endIndex)
		{
			int[] widths = GetPageWidths();
			int width = 0;
			for (int i = Math.Max(0, startIndex); i <= endIndex && i < widths.Length; i++)
			{
				if (!tabPages[i].HideTab)
					width += widths[i];
			}
			return width;
		}

		private bool CanTabsFitInRow(int startIndex, int endIndex)
		{
			return GetRowWidth(startIndex, endIndex) <= GetTabsLength();
		}

		/// <summary>
		/// A row can take another tab when the page after its last one still fits in it.
		/// </summary>
		private void SetCanAcceptMoreTabsFlag(TabsRowHelper trh, int startIndex, int endIndex)
		{
			trh.CanAcceptMoreTabs = endIndex + 1 < tabPages.Count && CanTabsFitInRow(startIndex, endIndex + 1);
		}

		/// <summary>
		/// Moves the last tabs of a row that does not fit to the start of the next row, until it
		/// fits or holds one tab.
		/// </summary>
		private void PushTabsDown(TabsRowHelper currentRowHelper, ArrayList rows, int currentRow)
		{
			TabsRowHelper nextRowHelper = (TabsRowHelper)rows[currentRow + 1];
			while (currentRowHelper.NumberOfTabs > 1 && !CanTabsFitInRow(currentRowHelper.StartIndex, currentRowHelper.EndIndex))
			{
				currentRowHelper.EndIndex = currentRowHelper.EndIndex - 1;
				currentRowHelper.NumberOfTabs = currentRowHelper.NumberOfTabs - 1;
				nextRowHelper.NumberOfTabs = nextRowHelper.NumberOfTabs + 1;
			}
			currentRowHelper.CanAcceptMoreTabs = false;
		}

		/// <summary>
		/// The row that holds the page, 0 when none does.
		/// </summary>
		private int GetRowIndex(int pageIndex)
		{
			for (int i = 0; i < multilineRows.Count; i++)
			{
				TabsRowHelper trh = (TabsRowHelper)multilineRows[i];
				if (pageIndex >= trh.StartIndex && pageIndex <= trh.EndIndex)
					return i;
			}
			return 0;
		}

		/// <summary>
		/// Makes the row the one next to the pages (row 0); the others keep their order behind it.
		/// </summary>
		private void MoveRowToFront(int row)
		{
			if (row <= 0 || row >= multilineRows.Count)
				return;
			object trh = multilineRows[row];
			multilineRows.RemoveAt(row);
			multilineRows.Insert(0, trh);
		}

		/// <summary>
		/// Lays the pages out again after a change of the strip's size or of the tabs.
		/// </summary>
		private void UpdateLayout()
		{
			pageWidthArray = null;
			if (tabsFitting == TabsFitting.MultiLine)
				UpdateMultilineDimensions();
			else
				UpdateTabPagesBounds();
			Invalidate();
		}

		/// <summary>
		/// Places every page in the page area, inside the border; the strip is drawn again when
		/// that moved the pages.
		/// </summary>
		internal void UpdateTabPagesBounds()
		{
			Rectangle bounds = PageArea;
			bounds.Inflate(-BorderWidth, -BorderHeight);
			foreach (TabPageEx page in tabPages)
			{
				if (page.Bounds != bounds)
				{
					page.Bounds = bounds;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// The ShowArrows and FixedWidth layouts keep the glyphs at the end of the strip: three
		/// 14-pixel cells and a margin, or two without the close button.
		/// </summary>
		private int GetGlyphsAreaWidth()
		{
			int width = (showClose ? 3 : 2) * GLYPH_SIZE + 3;
			if (!HasHorizontalTabs())
				width += 3;
			return width;
		}

		private Rectangle GetGlyphsArea()
		{
			Rectangle tabsArea = TabsArea;
			int width = GetGlyphsAreaWidth();
			if (HasHorizontalTabs())
				return new Rectangle(LeftArrowXPos(), tabsArea.Top, width, tabsArea.Height);
			if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
				return new Rectangle(tabsArea.Left, tabsArea.Bottom - width, tabsArea.Width, width);
			return new Rectangle(tabsArea.Left, tabsArea.Top, tabsArea.Width, width);
		}

		/// <summary>
		/// Where the glyphs start on a horizontal strip; the tabs are not drawn past it.
		/// </summary>
		private int LeftArrowXPos()
		{
			Rectangle tabsArea = TabsArea;
			return IsScrollableTabsStyle() ? tabsArea.Right - GetGlyphsAreaWidth() : tabsArea.Right;
		}

		/// <summary>
		/// Where the glyphs start on a side strip: at the bottom for tabs that run down, at the
		/// top for left tabs that run up.
		/// </summary>
		private int LeftArrowYPos()
		{
			Rectangle tabsArea = TabsArea;
			int width = IsScrollableTabsStyle() ? GetGlyphsAreaWidth() : 0;
			if (tabsLocation == TabsLocation.Left && !ShouldForceLeftTabsTop)
				return tabsArea.Top + width;
			return tabsArea.Bottom - width;
		}

		private int GetNextUnhiddenIndex(int index, int step)
		{
			for (int i = index + step; i >= 0 && i < tabPages.Count; i += step)
			{
				if (!tabPages[i].HideTab)
					return i;
			}
			return -1;
		}

		private bool IsLeftArrowEnabled()
		{
			return GetNextUnhiddenIndex(FirstVisiblePageIndex, -1) != -1;
		}

		/// <summary>
		/// True while a tab lies beyond the last one drawn, or the last one drawn runs under the
		/// glyphs.
		/// </summary>
		private bool IsRightArrowEnabled()
		{
			if (LastVisiblePageIndex >= tabPages.Count)
				return false;
			if (GetNextUnhiddenIndex(LastVisiblePageIndex, 1) != -1)
				return true;
			Rectangle last = tabPages[LastVisiblePageIndex].TabRectangle;
			if (last.IsEmpty)
				return false;
			if (HasHorizontalTabs())
				return last.Right > LeftArrowXPos();
			if (tabsLocation == TabsLocation.Left && !ShouldForceLeftTabsTop)
				return last.Top < LeftArrowYPos();
			return last.Bottom > LeftArrowYPos();
		}

		/// <summary>
		/// Scrolls the ShowArrows and FixedWidth layouts so that the page's tab is drawn whole.
		/// </summary>
		internal void ScrollTabs(int index)
		{
			if (!IsScrollableTabsStyle() || index < 0 || index >= tabPages.Count)
				return;
			if (NeedsForceLeftPageVisibility(index))
				ForceLeftSidePageVisible(index);
			else if (NeedsForceRightPageVisibility(index))
				ForceRightSidePageVisible(index);
			Invalidate();
		}
		#endregion

		#region Drawing
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			Graphics g = e.Graphics;
			if (tabsStyle != TabsStyle.None)
			{
				DrawTabsBackground(g, TabsArea, true);
				DrawTabs(g);
			}
			DrawBorder(g);
			if (tabsStyle != TabsStyle.None)
				DrawGlyphs(g);
		}

		/// <summary>
		/// The back colour of the strip: the control's, a lighter one for the flat styles, black
		/// for HighContrast.
		/// </summary>
		private Color GetTabAreaBackColor()
		{
			if (BackColor == Color.Transparent)
				return Color.Transparent;
			if (tabsStyle == TabsStyle.Document || tabsStyle == TabsStyle.Flat)
				return SystemColors.ControlLight;
			if (tabsStyle == TabsStyle.HighContrast)
				return SystemColors.ControlText;
			return BackColor;
		}

		private Color GetLineDarkDarkColor()
		{
			return SystemColors.ControlDarkDark;
		}

		/// <summary>
		/// Paints the strip, or a part of it, in the style's background and draws its line under
		/// the tabs. Before the tabs are drawn the line belongs to the front row.
		/// </summary>
		private void DrawTabsBackground(Graphics g, Rectangle tabsArea, bool beforeTabs)
		{
			if (tabsArea.Width <= 0 || tabsArea.Height <= 0)
				return;
			if (beforeTabs)
				drawingRowIndex = 0;

			if (tabsStyle == TabsStyle.Office2003)
			{
				DrawOffice2003TabsBackground(g, tabsArea, ButtonState.Normal);
				using (Brush brush = new SolidBrush(GetOffice2003FillColor()))
					g.FillRectangle(brush, GetTabsToTabPagesArea(TabsArea));
				return;
			}
			if (tabsStyle == TabsStyle.Flat)
			{
				DrawFlatTabsBackground(g, tabsArea);
				return;
			}

			Color backColor = GetTabAreaBackColor();
			if (backColor != Color.Transparent)
			{
				using (Brush brush = new SolidBrush(backColor))
					g.FillRectangle(brush, tabsArea);
			}
			if (tabsStyle == TabsStyle.Document || tabsStyle == TabsStyle.HighContrast)
			{
				Color lineColor = tabsStyle == TabsStyle.HighContrast ? SystemColors.Window : SystemColors.ControlDark;
				Rectangle band = GetTabsToTabPagesArea(TabsArea);
				using (Brush brush = new SolidBrush(lineColor))
					g.FillRectangle(brush, band);
				// the rows of a multi-row strip are parted by a line
				if (tabsStyle == TabsStyle.Document && drawDocumentMultilineSeparators && IsMultiRowLayout() && !drawingGlyphBackground)
				{
					Rectangle strip = TabsArea;
					using (Pen pen = new Pen(lineColor))
					{
						for (int row = 1, offset = 0; row < multilineRows.Count; row++)
						{
							offset += GetMultilineRowHeight(row - 1);
							switch (tabsLocation)
							{
								case TabsLocation.Top: g.DrawLine(pen, strip.Left, strip.Bottom - offset, strip.Right, strip.Bottom - offset); break;
								case TabsLocation.Bottom: g.DrawLine(pen, strip.Left, strip.Top + offset, strip.Right, strip.Top + offset); break;
								case TabsLocation.Left: g.DrawLine(pen, strip.Right - offset, strip.Top, strip.Right - offset, strip.Bottom); break;
								default: g.DrawLine(pen, strip.Left + offset, strip.Top, strip.Left + offset, strip.Bottom); break;
							}
						}
					}
				}
				return;
			}
			DrawStandardTabsBackground(g, tabsArea);
		}

		/// <summary>
		/// Maps a point of a tab, counted along the tab (u) and in from its outer edge (v), to the
		/// control, for the side the tabs are on.
		/// </summary>
		private Point MapTabPoint(int alongStart, int bandStart, int thickness, int u, int v)
		{
			switch (tabsLocation)
			{
				case TabsLocation.Bottom:
					return new Point(alongStart + u, bandStart + thickness - 1 - v);
				case TabsLocation.Right:
					return new Point(bandStart + thickness - 1 - v, alongStart + u);
				case TabsLocation.Left:
					return ShouldForceLeftTabsTop ? new Point(bandStart + v, alongStart + u) : new Point(bandStart + v, alongStart - 1 - u);
				default:
					return new Point(alongStart + u, bandStart + v);
			}
		}

		private static Rectangle GetBounds(Point a, Point b)
		{
			return Rectangle.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X) + 1, Math.Max(a.Y, b.Y) + 1);
		}

		/// <summary>
		/// Draws the tab of one page at the position (top is the x, left the y coordinate) and
		/// moves the position past it; with calculateOnly it only places the tab.
		/// </summary>
		private void DrawTab(Graphics g, TabPageEx page, ref int top, ref int left, int rowIndex, bool calculateOnly, int tabsAreaHeight, OneNoteColors oneNoteColors, bool canFit)
		{
			int index = tabPages.IndexOf(page);
			bool selected = index == selectedTabIndex;
			bool multiRow = IsMultiRowLayout();
			int rows = multiRow ? multilineRows.Count : 1;

			int length, thickness;
			if (IsHorizontalText())
			{
				length = GetTabHeight();
				thickness = TabsAreaWidth;
			}
			else
			{
				length = tabWidth != -1 ? tabWidth : GetTabWidth(g, page);
				thickness = multiRow ? GetMultilineRowHeight(rowIndex) : tabsAreaHeight;
				if (multiRow && tabsFitting == TabsFitting.MultiLine)
				{
					length += tabExtraWidth;
					if (index == ((TabsRowHelper)multilineRows[rowIndex]).EndIndex)
						length += lastTabRemainder;
				}
			}

			int alongStart = HasHorizontalTabs() ? top : left;
			int bandStart = HasHorizontalTabs() ? left : top;
			int outer = rowIndex == rows - 1 ? TAB_AREA_TOP_MARGIN : 0;
			int inner = selected ? thickness - 1 : thickness - 1 - (rowIndex == 0 ? 2 : 0);

			Point p1 = MapTabPoint(alongStart, bandStart, thickness, 0, outer);
			Point p2 = MapTabPoint(alongStart, bandStart, thickness, length - 1, inner);
			Rectangle tabRect = GetBounds(p1, p2);
			page.TabRectangle = tabRect;

			if (HasHorizontalTabs())
				top += length;
			else if (tabsLocation == TabsLocation.Left && !ShouldForceLeftTabsTop)
				left -= length;
			else
				left += length;

			if (calculateOnly)
				return;

			// the outline, from the inner end of the start edge round to the inner end of the end
			// edge; OneNote tabs slant their start edge
			int slant = IsOneNoteTabStyle() && !IsHorizontalText() ? Math.Min(GetTabHeight() / 2, length / 2) : 0;
			Point[] outline = new Point[] {
				MapTabPoint(alongStart, bandStart, thickness, 0, inner),
				MapTabPoint(alongStart, bandStart, thickness, slant, outer),
				MapTabPoint(alongStart, bandStart, thickness, length - 1, outer),
				MapTabPoint(alongStart, bandStart, thickness, length - 1, inner) };

			DrawTabFace(g, page, index, selected, tabRect, outline, oneNoteColors);
			DrawTabContent(g, page, index, selected, tabRect, slant);
		}

		/// <summary>
		/// Fills the tab and draws its edges in the style; the selected tab has no edge on the
		/// page side, so it runs into its page.
		/// </summary>
		private void DrawTabFace(Graphics g, TabPageEx page, int index, bool selected, Rectangle tabRect, Point[] outline, OneNoteColors oneNoteColors)
		{
			if (tabsStyle == TabsStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled() && tabsLocation == TabsLocation.Top)
			{
				TabRenderer.DrawTabItem(g, tabRect, selected ? TabItemState.Selected : (page.Enabled ? TabItemState.Normal : TabItemState.Disabled));
				return;
			}

			Color fill = page.TabBaseColor;
			Color edge = SystemColors.ControlDark;
			bool drawEdge = true;
			switch (tabsStyle)
			{
				case TabsStyle.Office2003:
					DrawOffice2003TabsBackground(g, tabRect, selected ? ButtonState.Checked : ButtonState.Normal);
					edge = ColorUtil.GetOffice2003ButtonBorderColor();
					fill = Color.Empty;
					break;
				case TabsStyle.OneNote:
				case TabsStyle.OneNoteLuna:
				case TabsStyle.OneNoteSystem:
				case TabsStyle.OneNoteCustom:
					if (fill == Color.Empty)
						fill = tabsStyle == TabsStyle.OneNoteCustom ? oneNoteCustomColors.FillColor : ColorUtil.GetOneNoteFillColor(tabsStyle, index);
					edge = oneNoteColors != null ? oneNoteColors.DarkColor : ColorUtil.GetOneNoteDarkColor(tabsStyle);
					break;
				case TabsStyle.Document:
				case TabsStyle.Flat:
					// only the selected tab stands out of the strip; the others are parted by a line
					if (selected)
					{
						if (fill == Color.Empty)
							fill = tabsStyle == TabsStyle.Flat ? SystemColors.ControlLightLight : SystemColors.Control;
					}
					else
					{
						drawEdge = false;
						using (Pen pen = new Pen(SystemColors.ControlDark))
							g.DrawLine(pen, outline[2], outline[3]);
					}
					break;
				case TabsStyle.HighContrast:
					if (fill == Color.Empty)
						fill = selected ? SystemColors.Window : SystemColors.ControlText;
					edge = SystemColors.Window;
					break;
				default:
					if (fill == Color.Empty)
						fill = BackColor == Color.Transparent ? SystemColors.Control : BackColor;
					break;
			}

			if (fill != Color.Empty)
			{
				Rectangle gradientRect = new Rectangle(tabRect.Left, tabRect.Top, tabRect.Width + 1, tabRect.Height + 1);
				using (Brush brush = page.GradientStartColor != Color.Empty && page.GradientEndColor != Color.Empty ?
					(Brush)new LinearGradientBrush(gradientRect, page.GradientStartColor, page.GradientEndColor, HasHorizontalTabs() ? LinearGradientMode.Vertical : LinearGradientMode.Horizontal) :
					new SolidBrush(fill))
				{
					g.FillPolygon(brush, outline);
				}
			}
			if (!drawEdge)
				return;

			if (tabsStyle == TabsStyle.Standard || tabsStyle == TabsStyle.XPTheme || tabsStyle == TabsStyle.CustomImages)
			{
				// a raised tab: light start and outer edges, a shadowed end edge
				using (Pen light = new Pen(SystemColors.ControlLightLight))
				using (Pen dark = new Pen(SystemColors.ControlDarkDark))
				{
					g.DrawLine(light, outline[0], outline[1]);
					g.DrawLine(light, outline[1], outline[2]);
					g.DrawLine(dark, outline[2], outline[3]);
				}
				return;
			}
			using (Pen pen = new Pen(edge))
			{
				g.DrawLine(pen, outline[0], outline[1]);
				g.DrawLine(pen, outline[1], outline[2]);
				g.DrawLine(pen, outline[2], outline[3]);
				if (!selected)
					g.DrawLine(pen, outline[3], outline[0]);
			}
		}

		/// <summary>
		/// Draws the page's image and title in the tab; titles of side tabs run along the tab,
		/// unless they are horizontal.
		/// </summary>
		private void DrawTabContent(Graphics g, TabPageEx page, int index, bool selected, Rectangle tabRect, int slant)
		{
			bool vertical = !HasHorizontalTabs() && !IsHorizontalText();
			Rectangle content = tabRect;
			// the margins along the tab; the slant of a OneNote tab is skipped
			if (vertical)
			{
				content.Inflate(0, -TAB_TEXT_MARGIN);
				if (tabsLocation == TabsLocation.Left)
					content.Height -= slant;
				else
				{
					content.Y += slant;
					content.Height -= slant;
				}
			}
			else
			{
				content.Inflate(-TAB_TEXT_MARGIN, 0);
				content.X += slant;
				content.Width -= slant;
			}

			if (imageList != null && page.ImageIndex >= 0 && page.ImageIndex < imageList.Count)
			{
				int imageIndex = selected && page.SelectedImageIndex >= 0 && page.SelectedImageIndex < imageList.Count ? page.SelectedImageIndex : page.ImageIndex;
				Size size = imageList.ImageSize;
				Rectangle imageRect;
				if (!vertical)
				{
					imageRect = new Rectangle(content.Left, content.Top + (content.Height - size.Height) / 2, size.Width, size.Height);
					content.X += size.Width + ICON_TO_TEXT_MARGIN;
					content.Width -= size.Width + ICON_TO_TEXT_MARGIN;
				}
				else if (tabsLocation == TabsLocation.Left)
				{
					imageRect = new Rectangle(content.Left + (content.Width - size.Width) / 2, content.Bottom - size.Height, size.Width, size.Height);
					content.Height -= size.Height + ICON_TO_TEXT_MARGIN;
				}
				else
				{
					imageRect = new Rectangle(content.Left + (content.Width - size.Width) / 2, content.Top, size.Width, size.Height);
					content.Y += size.Height + ICON_TO_TEXT_MARGIN;
					content.Height -= size.Height + ICON_TO_TEXT_MARGIN;
				}
				page.IconRectangle = imageRect;
				if (page.Enabled)
					imageList.DrawImage(g, imageRect, imageIndex);
				else
					DrawUtil.DrawImageDisabled(g, imageList.GetImage(imageIndex), imageRect.Left, imageRect.Top, imageRect.Width, imageRect.Height);
			}
			else
			{
				page.IconRectangle = Rectangle.Empty;
			}

			page.TextPosition = content.Location;
			if (showText && page.Title.Length > 0 && content.Width > 0 && content.Height > 0)
			{
				Color textColor = page.TextColor;
				if (!page.Enabled)
					textColor = SystemColors.GrayText;
				else if (textColor == Color.Empty)
					textColor = tabsStyle == TabsStyle.HighContrast && !selected ? SystemColors.Window : ForeColor;

				using (Brush brush = new SolidBrush(textColor))
				{
					if (vertical)
					{
						GraphicsState state = g.Save();
						g.TranslateTransform(content.Left + content.Width / 2f, content.Top + content.Height / 2f);
						g.RotateTransform(tabsLocation == TabsLocation.Left ? -90 : 90);
						g.DrawString(page.Title, Font, brush, new RectangleF(-content.Height / 2f, -content.Width / 2f, content.Height, content.Width), tabTextFormat);
						g.Restore(state);
					}
					else
					{
						g.DrawString(page.Title, Font, brush, content, tabTextFormat);
					}
				}
			}

			// the focus rectangle shows on the selected tab once the keyboard has brought the focus
			if (selected && Focused && (focusCues || ShowFocusCues))
			{
				Rectangle focusRect = tabRect;
				focusRect.Inflate(-3, -3);
				ControlPaint.DrawFocusRectangle(g, focusRect);
			}
		}

		/// <summary>
		/// The glyphs of the scroll arrows and of the close button, in the glyph colour on a
		/// transparent background: left arrow, disabled left arrow, right arrow, disabled right
		/// arrow, close.
		/// </summary>
		private ImageListEx CreateGlyphsImageList(Color color, Color disabledColor)
		{
			Bitmap strip = new Bitmap(5 * GLYPH_SIZE, GLYPH_SIZE);
			using (Graphics g = Graphics.FromImage(strip))
			using (Brush brush = new SolidBrush(color))
			using (Brush disabledBrush = new SolidBrush(disabledColor))
			using (Pen pen = new Pen(color, 2))
			{
				for (int i = 0; i < 4; i++)
				{
					int x = i * GLYPH_SIZE;
					Brush arrowBrush = i % 2 == 0 ? brush : disabledBrush;
					Point[] arrow = i < 2 ?
						new Point[] { new Point(x + 4, 7), new Point(x + 8, 3), new Point(x + 8, 11) } :
						new Point[] { new Point(x + 9, 7), new Point(x + 5, 3), new Point(x + 5, 11) };
					g.FillPolygon(arrowBrush, arrow);
				}
				int cx = 4 * GLYPH_SIZE;
				g.DrawLine(pen, cx + 4, 4, cx + 10, 10);
				g.DrawLine(pen, cx + 10, 4, cx + 4, 10);
			}
			return new ImageListEx(strip, new Size(GLYPH_SIZE, GLYPH_SIZE));
		}

		private void UpdateGlyphsImageList()
		{
			glyphsImageList = CreateGlyphsImageList(ForeColor, SystemColors.GrayText);
		}

		private void UpdateOffice2003GlyphsImageList()
		{
			office2003GlyphsImageList = CreateGlyphsImageList(ColorUtil.Office2003DarkGripper, ColorUtil.GetOffice2003ButtonBorderColor());
		}
		#endregion

		#region Pages
		internal void OnTabPageInserted(int index, TabPageEx page)
		{
			page.ParentTabControl = this;
			page.Visible = selectedTabIndex == -1;
			if (!Controls.Contains(page))
			{
				syncingPages = true;
				Controls.Add(page);
				syncingPages = false;
			}
			if (selectedTabIndex >= index)
				selectedTabIndex++;
			if (FirstVisiblePageIndex > index)
				FirstVisiblePageIndex++;
			UpdateLayout();
			if (selectedTabIndex == -1)
				SelectedTabIndex = index;
			OnPropertyChanged(TabControlExProperty.TabPagesCollection);
		}

		/// <summary>
		/// The page to select after the page at the index is removed, counted in the list before
		/// the removal: the same page, or a neighbour when it is the selected one.
		/// </summary>
		internal int GetSelectedIndexAfterRemoving(int index)
		{
			if (tabPages.Count == 1)
				return -1;
			if (index < selectedTabIndex)
				return selectedTabIndex - 1;
			if (index > selectedTabIndex)
				return selectedTabIndex;
			int newIndex = GetSafeNewSelectedIndexAfterHidingTab(index);
			return newIndex > index ? newIndex - 1 : newIndex;
		}

		/// <summary>
		/// Takes a removed page out of the control and selects the page given; a null page ends a
		/// Clear.
		/// </summary>
		internal void OnTabPageRemoved(int index, TabPageEx page, int newSelectedIndex)
		{
			if (page != null)
			{
				syncingPages = true;
				Controls.Remove(page);
				syncingPages = false;
				page.ParentTabControl = null;
				page.Visible = true;
				if (index == -1)
					return;
			}

			int oldSelected = selectedTabIndex;
			if (index != -1 && index < FirstVisiblePageIndex)
				FirstVisiblePageIndex--;
			FirstVisiblePageIndex = Math.Max(0, Math.Min(FirstVisiblePageIndex, tabPages.Count - 1));
			LastVisiblePageIndex = Math.Min(LastVisiblePageIndex, Math.Max(0, tabPages.Count - 1));
			UpdateLayout();
			if (index == oldSelected || page == null)
			{
				// the selected page went: its neighbour takes its place
				selectedTabIndex = -1;
				if (newSelectedIndex != -1)
					SelectedTabIndex = newSelectedIndex;
				else
				{
					OnPropertyChanged(TabControlExProperty.SelectedTabIndex);
					OnTabChange(null);
				}
			}
			else
			{
				selectedTabIndex = newSelectedIndex;
			}
			OnPropertyChanged(TabControlExProperty.TabPagesCollection);
		}

		/// <summary>
		/// A page added to Controls, as the designer adds it, joins the pages; a page taken out
		/// of Controls, or disposed, leaves them.
		/// </summary>
		protected override void OnControlAdded(ControlEventArgs e)
		{
			base.OnControlAdded(e);
			TabPageEx page = e.Control as TabPageEx;
			if (!syncingPages && page != null && !tabPages.Contains(page))
				tabPages.Add(page);
		}

		protected override void OnControlRemoved(ControlEventArgs e)
		{
			base.OnControlRemoved(e);
			TabPageEx page = e.Control as TabPageEx;
			if (!syncingPages && page != null && tabPages.Contains(page))
				tabPages.Remove(page);
		}

		/// <summary>
		/// Closes a page as its close button does: ValidateTabClosing may keep it.
		/// </summary>
		private void CloseTab(TabPageEx page)
		{
			TabClosingArgs args = new TabClosingArgs(true);
			if (ValidateTabClosing != null)
				ValidateTabClosing(this, page, args);
			if (args.CloseTab)
				tabPages.Remove(page);
		}

		/// <summary>
		/// Gives the focus to the first control of the page, when the focus is in the tab control.
		/// </summary>
		internal void SetTabPageFocus(TabPageEx page)
		{
			if (ContainsFocus && !page.ContainsFocus)
				page.SelectNextControl(null, true, true, true, false);
		}

		protected virtual void OnPropertyChanged(TabControlExProperty property)
		{
			if (PropertyChanged != null)
				PropertyChanged(this, property);
			Invalidate();
		}

		protected virtual void OnTabChange(TabPageEx page)
		{
			if (TabChange != null)
				TabChange(page);
		}

		/// <summary>
		/// The border is drawn around the pages (DrawBorder), not around the window.
		/// </summary>
		protected override void SetBorderStyle(BorderStyleEx borderStyle)
		{
			UpdateTabPagesBounds();
		}

		protected override void OnSizeChanged(EventArgs e)
		{
			base.OnSizeChanged(e);
			UpdateLayout();
		}

		protected override void OnFontChanged(EventArgs e)
		{
			base.OnFontChanged(e);
			UpdateLayout();
		}

		protected override void OnForeColorChanged(EventArgs e)
		{
			base.OnForeColorChanged(e);
			updateGlyphsImageList = true;
		}

		/// <summary>
		/// A page shown or hidden before the control was visible kept its own state; now that the
		/// pages can tell, only the selected one shows.
		/// </summary>
		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged(e);
			if (Visible)
				DoUpdateTabPagesVisibility(false);
		}
		#endregion

		#region Mouse and keyboard
		private TabControlHit GlyphHitTest(Point pt)
		{
			if (!IsScrollableTabsStyle() || tabsStyle == TabsStyle.None)
				return TabControlHit.None;
			if (showClose && closeRect.Contains(pt))
				return TabControlHit.CloseButton;
			if (leftArrowRect.Contains(pt))
				return TabControlHit.LeftArrow;
			if (rightArrowRect.Contains(pt))
				return TabControlHit.RightArrow;
			return TabControlHit.None;
		}

		private int TabHitTest(Point pt)
		{
			if (tabsStyle == TabsStyle.None || !TabsArea.Contains(pt))
				return -1;
			if (IsScrollableTabsStyle() && GetGlyphsArea().Contains(pt))
				return -1;
			for (int i = 0; i < tabPages.Count; i++)
			{
				if (!tabPages[i].HideTab && tabPages[i].TabRectangle.Contains(pt))
					return i;
			}
			return -1;
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			OnHideToolTip(this, EventArgs.Empty);
			focusCues = false;

			TabControlHit hit = GlyphHitTest(new Point(e.X, e.Y));
			if (hit != TabControlHit.None)
			{
				if (e.Button == MouseButtons.Left)
				{
					currentGlyphHit = hit;
					mouseButtonDownOnGlyph = true;
					Capture = true;
					Invalidate(GetGlyphsArea());
				}
				return;
			}

			int index = TabHitTest(new Point(e.X, e.Y));
			if (index == -1)
				return;
			TabPageEx page = tabPages[index];
			if (e.Button == MouseButtons.Left && page.Enabled)
			{
				Focus();
				SelectedTabIndex = index;
				ScrollTabs(index);
			}
			else if (e.Button == MouseButtons.Right && tabControlContextMenu != null)
			{
				if (TabContextMenu != null)
					TabContextMenu(this, page, tabControlContextMenu);
				tabControlContextMenu.Show(this, new Point(e.X, e.Y));
			}
		}

		/// <summary>
		/// A glyph acts when the button is let go over the glyph it went down on.
		/// </summary>
		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (!mouseButtonDownOnGlyph)
				return;

			TabControlHit pressed = currentGlyphHit;
			TabControlHit hit = GlyphHitTest(new Point(e.X, e.Y));
			mouseButtonDownOnGlyph = false;
			currentGlyphHit = hit;
			Capture = false;
			if (hit == pressed)
			{
				if (hit == TabControlHit.LeftArrow && IsLeftArrowEnabled())
					FirstVisiblePageIndex = GetNextUnhiddenIndex(FirstVisiblePageIndex, -1);
				else if (hit == TabControlHit.RightArrow && IsRightArrowEnabled())
					FirstVisiblePageIndex = GetNextUnhiddenIndex(FirstVisiblePageIndex, 1);
				else if (hit == TabControlHit.CloseButton && SelectedTab != null)
					CloseTab(SelectedTab);
			}
			Invalidate();
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			Point pt = new Point(e.X, e.Y);
			if (!mouseButtonDownOnGlyph)
			{
				TabControlHit hit = GlyphHitTest(pt);
				if (hit != currentGlyphHit)
				{
					currentGlyphHit = hit;
					Invalidate(GetGlyphsArea());
				}
			}

			// the tooltip of the tab under the mouse shows after a while
			int index = TabHitTest(pt);
			if (index != toolTipTargetTabIndex)
			{
				OnHideToolTip(this, EventArgs.Empty);
				toolTipTargetTabIndex = index;
				if (index != -1 && tabPages[index].TabTooltip.Length > 0)
				{
					if (tooltip == null)
						tooltip = new ToolTipEx();
					tooltip.SetTrackingTooltip(this, tabPages[index].TabTooltip);
					indexThatFiredTimer = index;
					showToolTipTimer.Start();
				}
			}
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			OnHideToolTip(this, EventArgs.Empty);
			toolTipTargetTabIndex = -1;
			if (currentGlyphHit != TabControlHit.None && !mouseButtonDownOnGlyph)
			{
				currentGlyphHit = TabControlHit.None;
				Invalidate(GetGlyphsArea());
			}
		}

		protected override bool IsInputKey(Keys keyData)
		{
			switch (keyData & Keys.KeyCode)
			{
				case Keys.Left:
				case Keys.Right:
				case Keys.Up:
				case Keys.Down:
					return true;
			}
			return base.IsInputKey(keyData);
		}

		/// <summary>
		/// The arrow keys along the strip move to the next or previous page.
		/// </summary>
		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			if (e.KeyCode == Keys.Left || e.KeyCode == Keys.Right || e.KeyCode == Keys.Up || e.KeyCode == Keys.Down)
			{
				focusCues = true;
				ProcessKeyEvent(e.KeyCode);
				e.Handled = true;
			}
		}

		protected override void OnKeyUp(KeyEventArgs e)
		{
			base.OnKeyUp(e);
			if (IsFocusGainedThroughTabKey(e))
			{
				focusCues = true;
				Invalidate(TabsArea);
			}
		}

		/// <summary>
		/// Ctrl+Tab and Ctrl+Shift+Tab go round the pages from anywhere inside the control.
		/// </summary>
		protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
		{
			if ((keyData & Keys.KeyCode) == Keys.Tab && (keyData & Keys.Control) != 0 && tabPages.Count > 0)
			{
				ProcessKeyEvent(Keys.Tab);
				return true;
			}
			return base.ProcessCmdKey(ref msg, keyData);
		}

		/// <summary>
		/// Shift+Tab on the tabs goes to the last control of the selected page when extended Tab
		/// key navigation is on.
		/// </summary>
		protected override bool ProcessDialogKey(Keys keyData)
		{
			if (Focused && keyData == (Keys.Tab | Keys.Shift) && enableExtendedTabKeyNavigation && SelectedTab != null)
			{
				ProcessKeyEvent(Keys.Tab);
				return true;
			}
			return base.ProcessDialogKey(keyData);
		}

		/// <summary>
		/// Alt and the underlined letter of a title select its page.
		/// </summary>
		protected override bool ProcessMnemonic(char charCode)
		{
			if (showText && CanProcessMnemonic() && (Focused || (ModifierKeys & Keys.Alt) != 0) && ProcessShortcut(charCode))
				return true;
			return base.ProcessMnemonic(charCode);
		}

		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus(e);
			Invalidate(TabsArea);
		}

		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus(e);
			focusCues = false;
			Invalidate(TabsArea);
		}
		#endregion
	}
}
