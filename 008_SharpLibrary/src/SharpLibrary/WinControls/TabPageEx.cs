/*
 * Implements a page that lives inside a TabControlEx and stores that tab's display settings:
 * title, image indexes, colors, fixed width, tooltip and hidden state. Most setters raise
 * PropertyChanged and invalidate the parent, and some first ask the parent to recompute tab bounds
 * or MultiLine rows. The page paints its own background from one of three sources: the parent's
 * OneNote palette, the system control brush, or an XP theme handle that is opened lazily and
 * closed when the theme changes. Tab key handling is overridden so that tabbing past the first or
 * last child can switch to the neighbouring page. Window messages are watched to raise
 * FirstVisible once. Most of this depends on ParentTabControl being assigned; while it is null,
 * setters only store values.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.Designers;
using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls {
	[
	DefaultEvent("PropertyChanged"),
	DefaultProperty("Title"),
	//has to extend UserControl - IRootDesigner bug workaround
	Designer(typeof(TabPageExDesigner)),
	ToolboxItem(false)
	]
	public class TabPageEx : UserControl {
		
		/// <summary>
		/// Win32 values matched in WndProc; SWP_SHOWWINDOW is tested against the WINDOWPOS flags,
		/// not against a message id.
		/// </summary>
		private const int WM_THEMECHANGED = 0x031A;
		private const int WM_SHOWWINDOW = 0x0018;
		private const int WM_WINDOWPOSCHANGED = 0x0047;
		private const int SWP_SHOWWINDOW = 0x0040;

		public event TabPageExPropertyChangedHandler PropertyChanged;
		public event EventHandler FirstVisible;

		/// <summary>
		/// Set through ParentTabControl. While null, OnPaint falls through to
		/// DrawXPThemeBackground, which then draws nothing, and setters skip every parent update.
		/// </summary>
		private TabControlEx parentTabControl;
		/// <summary>
		/// Backing field for HideTab, internal so the parent can read it directly; assigning it
		/// here skips the selection and layout work the property setter does.
		/// </summary>
		internal bool hideTab;
		/// <summary>
		/// Latches once FirstVisible has been raised by either WM_SHOWWINDOW or
		/// WM_WINDOWPOSCHANGED, so the event fires at most once per instance.
		/// </summary>
		private bool firstVisibleFired;

		private string title = String.Empty;
		private string tabTooltip = String.Empty;
		private int imageIndex = -1;
		private int selectedImageIndex = -1;
		private Color tabBaseColor = Color.Empty;
		private Color textColor = Color.Empty;
		/// <summary>
		/// Starts at -1, a value the setter can never store again because it ignores negatives.
		/// </summary>
		private int tabFixedWidth = -1;
		private Color gradientStartColor = Color.Empty;
		private Color gradientEndColor = Color.Empty;
		private Point textPos = Point.Empty;
		/// <summary>
		/// Opened lazily by DrawXPThemeBackground and closed on WM_THEMECHANGED, so the next paint
		/// reopens it for the new theme.
		/// </summary>
		private IntPtr hTheme = IntPtr.Zero;
		/// <summary>
		/// Layout rectangles the parent reads and writes; HideTab resets tabRectangle to Empty.
		/// </summary>
		internal Rectangle tabRectangle = Rectangle.Empty;
		internal Rectangle iconRectangle = Rectangle.Empty;

		public TabPageEx() {
			InternalConstructor("Page", -1);
		}

		public TabPageEx(string title) {
			InternalConstructor(title, -1);
		}

		public TabPageEx(string title,int imageIndex) {
			InternalConstructor(title, imageIndex);
		}

		/// <summary>
		/// Shared by all three constructors; the parameterless one passes "Page", matching Title's
		/// DefaultValue. The style flags make the control paint everything in OnPaint, double
		/// buffered, and repaint on every resize.
		/// </summary>
		private void InternalConstructor(string title, int imageIndex) {
			
			this.title = title;
			this.imageIndex = imageIndex;
			
            SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint | ControlStyles.DoubleBuffer, true);
		}

		protected override void Dispose(bool disposing) {
			
			if (disposing) { // get rid of managed resources

                // Disposing a WinForms child removes it from its parent's Controls, so index 0
                // reaches each child in turn; the count is captured once because the collection
                // shrinks as the loop runs.
                for (int i = Controls.Count; i > 0; i--) {
                    Control c = Controls[0];
                    c.Dispose();
                }
			}

			base.Dispose(disposing);
		}

		/// <summary>
		/// Chooses one of three backgrounds. With a OneNote style and automatic back color, it
		/// fills with the same color the BackColor getter reports. Under the classic visual style
		/// with a transparent parent, it fills with the system control color. Otherwise it tries
		/// the XP theme, which may draw nothing.
		/// </summary>
		protected override void OnPaint(PaintEventArgs pe) {

			Rectangle r = ClientRectangle;
			if (parentTabControl != null && parentTabControl.AutomaticOneNoteTabPageBackColor && parentTabControl.IsOneNoteTabStyle()) {
				// The page's position in the parent's collection picks its palette color, except
				// under OneNoteCustom, where every page gets the same fill color.
				int index = parentTabControl.TabPages.IndexOf(this);

				Color fillColor = Color.Empty;
				if (parentTabControl.TabsStyle == TabsStyle.OneNoteCustom) {
					fillColor = parentTabControl.OneNoteCustomColors.FillColor;
				}
				else {
                    fillColor = ColorUtil.GetOneNoteFillColor(parentTabControl.TabsStyle, index);
				}

				using (Brush b = new SolidBrush(fillColor)) {
						pe.Graphics.FillRectangle(b, r);
				}
			}
			else if (parentTabControl != null && UxTheme.IsClassicVisualStyle() && parentTabControl.BackColor == Color.Transparent) {	
				pe.Graphics.FillRectangle(SystemBrushes.Control, r);
			}
			else {
				DrawXPThemeBackground(pe.Graphics);
			}
		
			// Called after the background is filled, so Paint subscribers draw on top of it.
			base.OnPaint(pe);

			//only draw adornments at design time and if this tabpageex is the selected page
			if (parentTabControl != null && DesignMode && parentTabControl.SelectedTab == this) {
				DrawAdorments(pe.Graphics);
			}
		}

		protected override void OnHandleCreated(EventArgs e) {
			base.OnHandleCreated(e);
		}

		/// <summary>
		/// Returns true when the key was handled. When the focused child holds the highest tab-stop
		/// TabIndex (forward) or the lowest (backward), focus leaves the page for a neighbouring
		/// page or the tab control; otherwise focus moves among the children. Example: with tab
		/// stops at 0, 3 and 5, Tab from 5 switches pages, and Tab from 3 falls through to
		/// SelectNextControl.
		/// </summary>
		protected override bool ProcessTabKey(bool forward) {

			Control c = ActiveControl;
			// True only when the active control is a direct child; a control nested in a child
			// container, or no active control, gives false.
			bool hasChildControls = Controls.Contains(c);

			int tabIndex = -1;
			if (forward) {
				tabIndex = GetTabIndex(this, true);
			}
			else {
				tabIndex = GetTabIndex(this, false);
			}			

			// GetTabIndex returns its starting sentinel when no child has TabStop, so either
			// extreme means there is nothing to compare the active control against.
			bool isValid = tabIndex != Int32.MinValue && tabIndex != Int32.MaxValue;
							
			//handle a tabbing forward
			if (hasChildControls && isValid && tabIndex == c.TabIndex && forward) {
				if (parentTabControl != null && parentTabControl.EnableExtendedTabKeyNavigation) {
					// On the last page this returns false, leaving the key unhandled.
					if (parentTabControl.SelectedTabIndex < parentTabControl.TabPages.Count - 1) {
						// In scrollable styles, a target page that needs forcing into view goes
						// through ForceRightSidePageVisible instead of having the index set
						// directly.
						if (parentTabControl.IsScrollableTabsStyle() && parentTabControl.NeedsForceRightPageVisibility(parentTabControl.SelectedTabIndex + 1)) {
							parentTabControl.ForceRightSidePageVisible(parentTabControl.SelectedTabIndex + 1);
						}
						else {
							parentTabControl.SelectedTabIndex = parentTabControl.SelectedTabIndex + 1;
						}						

						// Focus goes to the tab control itself, not to a child of the newly
						// selected page.
						parentTabControl.Focus();
						return true;
					}
					else {
						return false;
					}
				}
				else {
					return false;
				}
			}			

			//handle tabbing backwards			
			if (hasChildControls && isValid && tabIndex == c.TabIndex && !forward) {
				if (parentTabControl != null && parentTabControl.EnableExtendedTabKeyNavigation) {

					if (parentTabControl.SelectedTabIndex > 0) {						
						
						// Raised on the parent only for backward navigation, and before the
						// selected index changes.
						parentTabControl.ForceTabKeydFocus = true;

						if (parentTabControl.IsScrollableTabsStyle() && parentTabControl.NeedsForceLeftPageVisibility(parentTabControl.SelectedTabIndex - 1)) {
							parentTabControl.ForceLeftSidePageVisible(parentTabControl.SelectedTabIndex - 1);
						}
						else {
							parentTabControl.SelectedTabIndex = parentTabControl.SelectedTabIndex - 1;
						}
								
						parentTabControl.Focus();
						return true;
					}	
					
					//otherwise if our tab control has a parent and there is a second control that can receive focus before it..
					//give it focus
					Control innerParent = null;
					if (parentTabControl.Parent != null) {
						// Called twice with forward false, stepping two places back in the
						// container's tab order from the tab control.
						innerParent = parentTabControl.Parent.GetNextControl(parentTabControl, false);
						innerParent = parentTabControl.Parent.GetNextControl(innerParent, false);
					}

					if (innerParent != null) {
						innerParent.Focus();
					}
					else {
						parentTabControl.Focus();
					}
									
					return true;
				}
				else {
					// Without extended navigation, a backward Tab from the first child always
					// focuses the tab control (when there is one) and reports the key as handled.
					if (parentTabControl != null) {
						parentTabControl.Focus();
					}
					return true;
				}
			}

			//normal handling within the page		
			if (hasChildControls) {
				if (SelectNextControl(ActiveControl, forward, true, true, true)) {
					return true;
				}
			} 
			else {
				return base.ProcessTabKey(forward);
			}

			// Reached only when SelectNextControl found nothing to select.
			return false;
		}

		protected override void WndProc(ref Message m) {
			// The base handles every message first; the code below only reacts afterwards.
			base.WndProc (ref m);

			if (m.Msg == WM_THEMECHANGED) {
				if (hTheme != IntPtr.Zero) {
					//close the theme handle only if the theme changes
					UxTheme.CloseThemeData(hTheme);
					hTheme = IntPtr.Zero;
				}
			}
			//when this page is made visible..
			else if (m.Msg == WM_SHOWWINDOW) {			

				// WParam is nonzero when the window is being shown. FirstVisible is raised at
				// most once, on the first show.
				bool shown = (int)m.WParam != (int)0;		

				if (FirstVisible != null && !this.firstVisibleFired) {
					if (shown) {
						FirstVisible(this, EventArgs.Empty);
						this.firstVisibleFired = true;
					}
				}
			}
			// Mono sends the message without its WINDOWPOS
			else if (m.Msg == WM_WINDOWPOSCHANGED && m.LParam != IntPtr.Zero) {
				
				// The structure is copied out of LParam. A set SWP_SHOWWINDOW bit counts as a show
				// and is the second route to FirstVisible.
				WINDOWPOS wpos = (WINDOWPOS)Marshal.PtrToStructure(m.LParam, typeof(WINDOWPOS));
				if ((wpos.flags & SWP_SHOWWINDOW) != 0) {
					//for when a consumer creates a tabpage dynamically						
					if (FirstVisible != null && !this.firstVisibleFired) {
						FirstVisible(this, EventArgs.Empty);
						this.firstVisibleFired = true;
					}
				}				
			}
		}

		/// <summary>
		/// Raises PropertyChanged first, then repaints the parent so the tab headers pick up the
		/// change; an override that skips the base call loses both.
		/// </summary>
		protected virtual void OnPropertyChanged(TabPageExProperty property) {
			if (PropertyChanged != null) {
				PropertyChanged(this, property);				
			}

            //no need to invalidate when tool tip is set
            if (parentTabControl != null && property != TabPageExProperty.TabTooltip) {
                parentTabControl.Invalidate();
            }
		}

		#region Category("TabPageEx Properties")

		[
		Category("TabPageEx Properties"),
        Description("Tooltip for the TabPageEx"),
        Localizable(true)
		]
		public string TabTooltip {
			get {
                return tabTooltip;
			}
			set {
				// Null is ignored instead of stored, so the getter never returns null; an
				// unchanged value raises nothing.
				if (tabTooltip != value && value != null) {
                    tabTooltip = value;
                    OnPropertyChanged(TabPageExProperty.TabTooltip);
				}
			}
		}

		[			
		Category("TabPageEx Properties"),
		Description("Forces the width of a Tab Page to have fixed width"),
		Localizable(true)
		]
		public int TabFixedWidth {
			get {
				return tabFixedWidth;
			}
			set {
				// Negative values are ignored. This setter raises no PropertyChanged and only
				// invalidates the parent.
				if (tabFixedWidth != value && value >= 0) {
					tabFixedWidth = value;

					if (ParentTabControl != null) {
						ParentTabControl.Invalidate();
					}
				}
			}
		}

		/// <summary>
		/// Under the same condition OnPaint checks, returns the computed OneNote fill color, so the
		/// getter can differ from the value last set; the setter always writes to the base
		/// property.
		/// </summary>
		public override Color BackColor {
			get {	
				if (parentTabControl != null && parentTabControl.AutomaticOneNoteTabPageBackColor && parentTabControl.IsOneNoteTabStyle()) {
					int index = parentTabControl.TabPages.IndexOf(this);

					Color fillColor = Color.Empty;
					if (parentTabControl.TabsStyle == TabsStyle.OneNoteCustom) {
						fillColor = parentTabControl.OneNoteCustomColors.FillColor;
					}
					else {
						fillColor = ColorUtil.GetOneNoteFillColor(parentTabControl.TabsStyle, index);
					}
					return fillColor;
				}
				
				return base.BackColor;
			}
			set {
				base.BackColor = value;
			}
		}

		[
		Localizable(true),
		Category("TabPageEx Properties"),
		Description("Enable/Disable the TabPageEx.")
		]
		public new bool Enabled {
			get {
				return base.Enabled;
			}
			set {
				if (base.Enabled != value) {
					base.Enabled = value;
					OnPropertyChanged(TabPageExProperty.Enabled);
				}
			}
		}

		[
		DefaultValue("Page"),
		Category("TabPageEx Properties"),
		Localizable(true),
		Description(" Title of the tab")
		]
		public string Title {
			get {
				return title;
			}
			set {
				// Null becomes empty only after the inequality test, so setting null while the
				// title is already empty still runs the layout updates and raises PropertyChanged.
				if (title != value) {		
					if (value == null) {
						value = String.Empty;
					}
					
					title = value;
					// MultiLine rows are recomputed from the new title before listeners are
					// notified.
					if (parentTabControl != null && parentTabControl.TabsFitting == TabsFitting.MultiLine) {
						parentTabControl.UpdateMultilineDimensions();
					}			
					
					//special case for when tabs are left or right and we have horizontal text enabled
					if (parentTabControl != null) {
						// As grouped, bounds are recomputed for tabs on the left only with
						// HorizontalText, and for tabs on the right always.
						if (((parentTabControl.HorizontalText && parentTabControl.TabsLocation == TabsLocation.Left) || parentTabControl.TabsLocation == TabsLocation.Right)) {
							parentTabControl.UpdateTabPagesBounds();
						}
					}
					
					OnPropertyChanged(TabPageExProperty.Title);
				}
			}
		}

		[			
		DefaultValue(-1),
		Category("TabPageEx Properties"),
		Localizable(true),
		Description(" Normal image index for the tab")
		]
		public int ImageIndex {
			get {
				return imageIndex;
			}
			set {
				// Any change, including to or from -1, recomputes every tab's bounds before
				// notifying.
				if (imageIndex != value) {
					imageIndex = value;					
					if (parentTabControl != null) {
						parentTabControl.UpdateTabPagesBounds();
					}					

					OnPropertyChanged(TabPageExProperty.ImageIndex);
				}
			}
		}
	
		[			
		DefaultValue(-1),
		Category("TabPageEx Properties"),
		Localizable(true),
		Description("Selected image index for the tab")
		]
		public int SelectedImageIndex {
			get {
				return selectedImageIndex;
			}
			set {
				if (selectedImageIndex != value) {
					selectedImageIndex = value;
					if (parentTabControl != null) {
						parentTabControl.UpdateTabPagesBounds();
					}					

					OnPropertyChanged(TabPageExProperty.SelectedImageIndex);
				}
			}
		}
					
		[			
		DefaultValue(false),
		Category("TabPageEx Properties"),
		Description("Make a tab page invisible while remaining in the TabPages collection"),
		Localizable(true)
		]
		public bool HideTab {
			get {
				return hideTab;
			}
			set {
				// Runs on both hiding and unhiding. The stored tab rectangle is cleared, and if
				// this page is the selected one, the selection moves to the index
				// GetSafeNewSelectedIndexAfterHidingTab returns; MultiLine rows are then
				// recomputed.
				if (hideTab != value) {
					hideTab = value;

					tabRectangle = Rectangle.Empty;

					if (parentTabControl != null) {
						//deal with the SelectedIndex if necessary
						int selectedIndex = parentTabControl.SelectedTabIndex;
						int tabPageIndex = parentTabControl.TabPages.IndexOf(this);
						
						if (selectedIndex == tabPageIndex) {
							parentTabControl.SelectedTabIndex = parentTabControl.GetSafeNewSelectedIndexAfterHidingTab(tabPageIndex);
						}					
	
						if (parentTabControl.TabsFitting == TabsFitting.MultiLine) {
							parentTabControl.UpdateMultilineDimensions();
						}
					}

					OnPropertyChanged(TabPageExProperty.HideTab);
				}
			}
		}			

		[
		Description("Allows for customization of the colors used to paint the tab"),
		Localizable(true),
		Category("TabPageEx Properties")
		]
		public Color TabBaseColor {
			get {
				return tabBaseColor;
			}
			set {
				if (tabBaseColor != value) {
					tabBaseColor = value;
					OnPropertyChanged(TabPageExProperty.TabBaseColor);
				}
			}
		}

		/// <summary>
		/// Designer hooks found by name, and the same pattern repeats for each color below: the
		/// color is serialized only when it is not Empty, and Reset goes through the property so
		/// PropertyChanged fires.
		/// </summary>
		private bool ShouldSerializeTabBaseColor() {
			return tabBaseColor != Color.Empty;
		}

		private void ResetTabBaseColor() {
			TabBaseColor = Color.Empty;
		}

		[
		Localizable(true),
		Description("Text color of the Tab"),
		Category("TabPageEx Properties")
		]
		public Color TextColor {
			get {
				return textColor;
			}
			set {
				if (textColor != value) {
					textColor = value;
					OnPropertyChanged(TabPageExProperty.TextColor);
				}
			}
		}

		private bool ShouldSerializeTextColor() {
			return textColor != Color.Empty;
		}

		private void ResetTextColor() {
			TextColor = Color.Empty;
		}

		[
		Localizable(true),
		Description("Gradient start color for standard tab style"),
		Category("TabPageEx Properties")
		]
		public Color GradientStartColor {
			get {
				return gradientStartColor;
			}
			set {
				if (gradientStartColor != value) {
					gradientStartColor = value;
					OnPropertyChanged(TabPageExProperty.GradientStartColor);
				}
			}
		}
				
		private bool ShouldSerializeGradientStartColor() {
			return gradientStartColor != Color.Empty;
		}

		private void ResetGradientStartColor() {
			GradientStartColor = Color.Empty;
		}

		[
		Category("TabPageEx Properties"),
		Description("Gradient end color for standard tab style"),
		Localizable(true)
		]
		public Color GradientEndColor {
			get {
				return gradientEndColor;
			}
			set {
				if (gradientEndColor != value) {
					gradientEndColor = value;
					OnPropertyChanged(TabPageExProperty.GradientEndColor);
				}
			}
		}	
	
		private bool ShouldSerializeGradientEndColor() {
			return gradientEndColor != Color.Empty;
		}

		private void ResetGradientEndColor() {
			GradientEndColor = Color.Empty;
		}
		#endregion

		internal Rectangle TabRectangle {
			get {
				return tabRectangle;
			}
			set {
				tabRectangle = value;
			}
		}
	
		internal Rectangle IconRectangle {
			get {
				return iconRectangle;
			}
			set {
				iconRectangle = value;
			}
		}

		/// <summary>
		/// Assigned from outside this class; changing it does not close or reset hTheme.
		/// </summary>
		internal TabControlEx ParentTabControl {
			get {
				return parentTabControl;
			}
			set {
				parentTabControl = value;
			}
		}

		/// <summary>
		/// Stored only for the parent; nothing in this class reads textPos.
		/// </summary>
		internal Point TextPosition {
			get {
				return textPos;
			}
			set {
				textPos = value;
			}
		}
	
		/// <summary>
		/// Draws a selection frame inset 7 pixels on each side; for a 200x100 client area the inner
		/// rectangle is 186x86 at (7,7). It uses BackColor, so under OneNote styles the frame uses
		/// the computed fill color.
		/// </summary>
		private void DrawAdorments(Graphics g) {
			Rectangle r = ClientRectangle;

			Rectangle r2 = r;
			r2.Inflate(-7, -7);

			ControlPaint.DrawSelectionFrame(g,false,r,r2,BackColor);
			
		}

		/// <summary>
		/// Draws only when XP themes are enabled and the parent uses TabsStyle.XPTheme. A failed
		/// OpenThemeData leaves hTheme zero, so the next paint tries again.
		/// </summary>
		private void DrawXPThemeBackground(Graphics g) {
			if (WindowsAPI.IsWindowsXPThemeEnabled() && parentTabControl != null && parentTabControl.TabsStyle == TabsStyle.XPTheme) {				
				if (hTheme == IntPtr.Zero) {
					hTheme = UxTheme.OpenThemeData(Handle,"TAB");
				}

				if (hTheme != IntPtr.Zero) {
					Rectangle r = ClientRectangle;

					UxTheme.DrawThemedTabPageBackground(hTheme, g, r);
				}
			}
		}

		/// <summary>
		/// Lets the parent push a message through this page's WndProc, so theme-handle and
		/// FirstVisible handling also run for relayed messages.
		/// </summary>
		internal void PassMsg(ref Message m) {					
			WndProc(ref m);
		}

		/// <summary>
		/// Scans only direct children with TabStop and returns their highest or lowest TabIndex.
		/// With none, it returns Int32.MinValue for highest or Int32.MaxValue for lowest, which
		/// callers treat as invalid. Example: tab stops at 2 and 4 plus a non-tab-stop child at 9
		/// give 4 for highest.
		/// </summary>
		private int GetTabIndex(Control parent, bool highest) {
			int count = parent.Controls.Count;
			int tabIndex = Int32.MinValue;
			if (!highest) {
				tabIndex = Int32.MaxValue;
			}
			for(int i = 0; i < count; i++) {
				Control child = parent.Controls[i];
				if (child.TabStop) {
					if (highest) {
						tabIndex = Math.Max(tabIndex, child.TabIndex);
					}
					else {
						tabIndex = Math.Min(tabIndex, child.TabIndex);
					}
				}
			}

			return tabIndex;
		}

		internal void SetFocusToLastChildControl() {

			int tabIndex = GetTabIndex(this, true);
			bool isValid = tabIndex != Int32.MinValue && tabIndex != Int32.MaxValue;

			//now get the control that needs to have focus
			if (isValid) {
				// Focuses the first direct child whose TabIndex matches, which may be a
				// non-tab-stop child sharing that index.
				Control focusControl = GetControlFromTabIndex(tabIndex);
				focusControl.Focus();
			}
		}

		/// <summary>
		/// Linear search in Controls order; returns null when no child has the index.
		/// </summary>
		private Control GetControlFromTabIndex(int tabIndex) {
			Control returnControl = null;

			int count = Controls.Count;
			for(int i = 0; i < count; i++) {
				if (Controls[i].TabIndex == tabIndex) {
					returnControl = Controls[i];
					break;
				}
			}

			return returnControl;
		}

		//used in hit testing
		internal bool IsScrollBarHit(Point pt) {
			// Takes a screen point. The bars are assumed to lie along the bottom and right edges
			// of the full control size, each one system metric thick; for example, a 300x200 page
			// with a 17-pixel horizontal bar counts y 183 to 199 as a hit. Without AutoScroll it
			// always returns false.
			if (AutoScroll) {
				int hbarHeight = SystemInformation.HorizontalScrollBarHeight;
				int vbarWidth = SystemInformation.VerticalScrollBarWidth;

				Rectangle r = new Rectangle(0,0,Size.Width, Size.Height);
				Rectangle barRect = Rectangle.Empty;
				
				//convert screen coord to client coord
				pt = PointToClient(pt);

				//horiz scrollbar
				if (HScroll) {
					barRect = new Rectangle(r.Left, r.Bottom - hbarHeight, r.Width, hbarHeight);
					if (barRect.Contains(pt)) {
						return true;
					}
				}

				//vert scrollbar
				if (VScroll) {
					barRect = new Rectangle(r.Right - vbarWidth, r.Top, vbarWidth, r.Height);
					if (barRect.Contains(pt)) {
						return true;
					}	
				}
			}

			return false;
		}

		//used in tab flipping
		internal bool InvokeOnValidating() {
			// Runs the page's Validating processing on demand and returns true when a handler set
			// Cancel.
			CancelEventArgs e = new CancelEventArgs(false);
			OnValidating(e);
			return e.Cancel;
		}
	}
}
