using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel.Design.Serialization;

using SharpLibrary.Collections;
using SharpLibrary.Win32;
using Rectangle = System.Drawing.Rectangle;

namespace SharpLibrary.WinControls 
{
	public partial class TabControlEx : ControlEx, ISupportInitialize
	{
		#region Default layout

		/// <summary>
		/// Spacing value of 8 on each of the four Rectangle fields, shared by every instance
		/// because it is static.
		/// </summary>
		private static Rectangle DEFAULT_MARGINS = new Rectangle(8, 8, 8, 8);

		#endregion // Default layout

		#region Public Methods

		public void BeginInit() 
		{
			// While this is false, UpdateMultilineDimensions returns without doing anything.
			// EndInit therefore has to run that layout itself.
			this.initialized = false;
		}
		public void EndInit() 
		{
			this.initialized = true;
			// call UpdateMultilineDimensions method manually here, cause if multiline modality is on and the second row is empty (zero height)
			// subsequent changes to TabsLocation property does not properly reposition, if this property is changed during application lifetime
			if(this.tabsFitting == TabsFitting.MultiLine) 
			{
				this.UpdateMultilineDimensions();
			}
		}

		#endregion // Public Methods

    #region Internal Methods

		/// <summary>
		/// Returns the TabControl strip area, i.e. the area where tabs are rendered on
		/// </summary>
		/// <param name="tabsArea">The whole TabPages strip area</param>
		/// <returns>The client rectangle not containing borders</returns>
		private Rectangle GetTabStripArea(Rectangle tabsArea)
		{
			// Document and Office2003 styles in multiline mode, with separators off and a special
			// border, draw across the whole strip with no margin.
			bool useWholeArea = ((this.tabsStyle == TabsStyle.Document) || (this.tabsStyle == TabsStyle.Office2003)) && ((this.tabsFitting == TabsFitting.MultiLine) && !this.drawDocumentMultilineSeparators) && this.IsSpecialBorder();
			
			if (useWholeArea)
			{
				return tabsArea;
			}

			// The margin is taken from the side that faces the pages. With Top, the strip loses
			// height at its bottom edge. With Bottom, the strip is shifted down and shortened.
			if (this.tabsLocation == TabsLocation.Top)
				return new Rectangle(tabsArea.Left, tabsArea.Top, tabsArea.Width, tabsArea.Height - this.TAB_AREA_TOP_MARGIN);
			
			if (this.tabsLocation == TabsLocation.Bottom)
				return new Rectangle(tabsArea.Left, tabsArea.Top + this.TAB_AREA_TOP_MARGIN, tabsArea.Width, tabsArea.Height - this.TAB_AREA_TOP_MARGIN);
			
			if (this.tabsLocation == TabsLocation.Left)
				return new Rectangle(tabsArea.Left, tabsArea.Top, tabsArea.Width - this.TAB_AREA_TOP_MARGIN, tabsArea.Height);
			
			if (this.tabsLocation == TabsLocation.Right)
				return new Rectangle(tabsArea.Left + this.TAB_AREA_TOP_MARGIN, tabsArea.Top, tabsArea.Width - this.TAB_AREA_TOP_MARGIN, tabsArea.Height);
			
			// Only reached if tabsLocation is none of the four sides.
			return Rectangle.Empty;
		}

		/// <summary>
		/// Called when:
		/// 1) we are using tabs navigation with left and right arrows only (TabsLocation is either 'Top' or 'Bottom')
		/// 2) we are using tabs navigation with up and down arrows only  (TabsLocation is either 'Left' or 'Right')
		/// 3) we are using simple tabs navigation by keyboard with control+tab or control+shift+tab e.g.
		/// 
		/// This method excludes specialized tabs navigation cases
		/// </summary>
		/// <param name="key">Key code which originally triggered this keyboard event</param>
		private void ProcessKeyEvent(Keys key) 
		{
			// boolean values used to decide navigation directions
			bool simpleNavigation = false;
			bool isNextPage       = true;

			// Modifiers are read from the live keyboard state, not from the key argument.
			bool isControlModifier = (ModifierKeys & Keys.Control) != 0; //if ctrl key is held down by user

			// is this a tabbed key navigation through control ?
			bool isTab = (key == Keys.Tab) ? true : false; 

			// is shift modifier down ?
			bool isShiftModifier = (ModifierKeys & Keys.Shift) != 0; //if shift key is held down by user

			// for simple ctrl+tab navigation, we should change Keys.Tab key to arrow keys
			// to make the following ifs works properly
			if(key == Keys.Tab && isControlModifier && !isShiftModifier) 
			{
				// Ctrl+Tab without Shift is turned into the arrow key that means "next" for this
				// side. The arrow branches below then handle it.
				if(isTab) 
				{
					if(this.tabsLocation == TabsLocation.Top ||
						this.tabsLocation == TabsLocation.Bottom) 
					{
						if(key == Keys.Tab) 
						{
							key = Keys.Right;
						}
					}
						
					if(this.tabsLocation == TabsLocation.Left ||
						this.tabsLocation == TabsLocation.Right) 
					{
						if(key == Keys.Tab) 
						{
							if(this.tabsLocation == TabsLocation.Left) 
							{
								// With Left, Up counts as next unless horizontalText and
								// leftTabsTop are both set. The direction logic below relies on
								// this.
								key = Keys.Up;
							} 
							else if(this.tabsLocation == TabsLocation.Right) 
							{
								key = Keys.Down;
							}
						}
					}

				} // is Tab
			} 
			
			// using arrows only
			if(this.tabsLocation == TabsLocation.Top ||
				this.tabsLocation == TabsLocation.Bottom) 
			{
				if(key == Keys.Left ||
				   key == Keys.Right) 
				{
					// enable simple navigation...
					simpleNavigation = true;
						
					// decide in which direction
					if(key == Keys.Left) {
						isNextPage = false;
					}
				}
			}
	
			if(this.tabsLocation == TabsLocation.Left ||
				this.tabsLocation == TabsLocation.Right) 
			{
				if(key == Keys.Up ||
				   key == Keys.Down) 
				{
					// enable simple navigation...
					simpleNavigation = true;
						
					// decide in which direction
					if(this.tabsLocation == TabsLocation.Left && key == Keys.Down)  
					{
						isNextPage = false; 
							
						// this control is a bit special here is why:
						// in tabsLocation 'Left' there are crysmetric text tabs only,
						// which they are orriented verticaly. If the user has set 
						// horizontalText to true, which is valid only for tabsLocation
						// set to 'Left' or 'Right', then new text tabs are oriented from
						// 'Left' tab control location to 'Right'. Note that the property
						// leftTabsTop is valid only if the horizontalText property is
						// set to true, and is true when the arrows to do the tab navigation
						// refer to opposite side, for left alligned TabControl is when
						// the the user use down arrow to select the tab on the right, and it
						// is up arrow when TabControl is right alligned
						if(this.horizontalText == true) 
						{
							if(this.leftTabsTop == true) 
							{
								isNextPage = true;
							}
						}
					} 
					else if(this.tabsLocation == TabsLocation.Right ||
						(this.tabsLocation == TabsLocation.Left && this.horizontalText == true && this.leftTabsTop == true)) 
					{
						if(key == Keys.Up) 
						{
							isNextPage = false;
						}
					}
				}
			}
				
			// the default index value to move the tabpages to
			int idx = -1;
				
			// simple arrow navigation ?
			if(simpleNavigation == true) 
			{
				// reset to false
				simpleNavigation = false;
					
				if(isNextPage == true) 
				{
					// Disabled tabs and tabs with HideTab set are skipped. If nothing qualifies in
					// that direction, the selection is left as it is.
					for(int i = this.selectedTabIndex + 1; i < this.tabPages.Count; i++) 
					{
						if(this.tabPages[i].Enabled && !this.tabPages[i].HideTab) 
						{
							simpleNavigation = true;
							idx = i;
							break;
						}
					}
				}
				else 
				{
					for(int i = this.selectedTabIndex - 1; i > -1; i--) 
					{
						if(this.tabPages[i].Enabled && !this.tabPages[i].HideTab) 
						{
							simpleNavigation = true;
							idx = i;
							break;
						}
					}
				}
			}

			// one-key modifier tab navigation ?
			if(simpleNavigation) 
			{
				if(isNextPage) 
				{
					if(idx < this.tabPages.Count) 
					{
						this.SelectedTabIndex = idx;
					}
				}
				else 
				{
					if(idx >= 0) 
					{
						this.SelectedTabIndex = idx;
					}
				}
			}
			// control + tab key navigation, loop throught all visible tabs in a circular way
			else if(isTab && isControlModifier == true) 
			{
				// Reached by Ctrl+Tab with no later enabled tab, or by Ctrl+Shift+Tab. A forward
				// search restarts at index 0, which gives the circular wrap.
				simpleNavigation = false;
					
				// regular next tabpage navigation
				if(isNextPage == true && !isShiftModifier) 
				{
					for(int i = 0; i < this.tabPages.Count; i++) 
					{
						if(this.tabPages[i].Enabled && !this.tabPages[i].HideTab) 
						{							
							simpleNavigation = true;
							idx = i;

							// if scrollable tab style is used we should take care of visible indexes too
							if(this.IsScrollableTabsStyle() == true) 
							{
								// if the new index is before the first visible tab (tab scroll was applyed previously)
								// the tabs are scrolled to the left to show it
								if(idx < this.FirstVisiblePageIndex) 
								{
									// The first usable tab is scrolled out to the left. Clearing
									// isNextPage sends the scroll step at the end to
									// ForceLeftSidePageVisible.
									isNextPage = false;
									break;
								} 
								else 
								{
									break;
								}
							} 
							else 
							{
								break;
							}
						} 
					}
				} 
				else if(isShiftModifier == true) 
				{
					// regular prev tabpage navigation
					for(int i = this.selectedTabIndex - 1; i > -1; i--) 
					{
						if(this.tabPages[i].Enabled && !this.tabPages[i].HideTab) 
						{
							simpleNavigation = true;
							idx = i;
							break;
						}
					}
						
					// first tab ?
					if(this.selectedTabIndex == 0) 
					{
						for(int i = this.tabPages.Count - 1; i > -1; i--) 
						{
							if(this.tabPages[i].Enabled && !this.tabPages[i].HideTab) 
							{
								simpleNavigation = true;
								idx = i;

								// if scrollable tab style is applyed we should take care of visible rect
								if(this.IsScrollableTabsStyle() == true) 
								{
									// if the tab is beyond the last visible one,
									// position the tab to the far right
									if(idx > this.LastVisiblePageIndex) 
									{
										this.ForceRightSidePageVisible(idx);
										break;
									}
										// otherwise, we can break safely here...
									else 
									{
										break;
									}
								}
									// otherwise we can break safely here ...
								else 
								{
									break;
								}
							}
						}
					}
				}
					
				// apply changes ...
				if(simpleNavigation == true) 
				{
					if(idx < tabPages.Count) 
					{
						this.SelectedTabIndex = idx;
					}
				}
			}
				// shift + tab key navigation without the control modifier, to pass control to
				// outside the tab
			else if(isTab == true) 
			{
				// Plain Shift+Tab moves focus to the last child of the selected page, and only if
				// extended tab key navigation is on.
				if(isShiftModifier == true && this.enableExtendedTabKeyNavigation == true && 
					this.selectedTabIndex != -1 && this.SelectedTabIndex < this.tabPages.Count)
				{
					TabPageEx selectedTabpage = this.tabPages[this.selectedTabIndex];
					selectedTabpage.SetFocusToLastChildControl();
				} 
			}

			// seems here that we are using visible index 'handling' routines
			if(simpleNavigation == true && idx < this.tabPages.Count) 
			{
				// Ctrl+Shift+Tab never calls ScrollTabs. It only scrolls left when the target lies
				// before the first visible tab.
				bool changeTabScroll = (isTab && isControlModifier == true && isShiftModifier == true) ? false : true;

				// automatically adjust visible rectangle region, if selected tabindex is not visible...
				if(isNextPage == true && changeTabScroll == true) 
				{
					this.ScrollTabs(idx);
				}
				// automatically adjust tab scroll if needed ...
				else 
				{
					if(idx < this.FirstVisiblePageIndex) 
					{
						this.ForceLeftSidePageVisible(idx);
					}
				}
			}
		}

		private bool ProcessShortcut(char charCode)
		{
			int count = tabPages.Count;
			for(int i = 0; i < count; i++) 
			{
				TabPageEx page = tabPages[i];

				if(page.Title != null && page.Title != String.Empty) 
				{
					string pageText = page.Title;

					// Only the first '&' counts, and it must be followed by a character. For
					// example, "&File" matches 'f' or 'F', because both sides are upper-cased.
					int index = pageText.IndexOf('&');

					if(index != -1 && index < pageText.Length - 1) 
					{
						char c = pageText[index + 1];

						string test = c.ToString();
						test = test.ToUpper();

                        string upperChar = charCode.ToString();
						upperChar = upperChar.ToUpper();

                        if(test == upperChar) 
						{
							if(this.IsScrollableTabsStyle()) 
							{
								// if mnemonic algorith thinks that first visible tab should
								// be the end one just update the scroll
								if(i < this.FirstVisiblePageIndex) 
								{
									this.ForceLeftSidePageVisible(i);
								} 
								else if(i > this.LastVisiblePageIndex) 
								{
									this.ForceRightSidePageVisible(i);
								} 
								else 
								{
									this.SelectedTabIndex = i;
								}
							} 
							else 
							{
								this.SelectedTabIndex = i;
							}
							// The first matching tab wins and the key is reported as handled.
							this.Invalidate();  
							return true;
						}
					}
				}
			}
			return false;
		}

		/// <summary>
		/// Method to fire tooltip window with tabrectangle text descriptor
		/// </summary>
		private void OnShowToolTip(object sender, EventArgs e) 
		{
			// stop both tooltip timers
			showToolTipTimer.Stop();
			hideToolTipTimer.Stop();

			// check if tooltip is active ...
			if(toolTipTargetTabIndex != -1 && toolTipTargetTabIndex < tabPages.Count && 
				tooltipActive == false && indexThatFiredTimer == toolTipTargetTabIndex) 
			{
				tooltipActive = true;

				TabPageEx page = tabPages[toolTipTargetTabIndex];
				Point cur = page.TextPosition; 
				// By default the tip is placed 1 pixel right of and 2 pixels above the title text.
				Point pt = new Point(cur.X + 1, cur.Y - 2);

				// if tab is showing only glyph image or there is no
				// text to show, we should set the display pos to the
				// current mouse pointer coordinates
				if(page.Title == String.Empty || showText == false) 
				{
					// calculate pos in screen coordinates
					pt = Control.MousePosition;
                    // The tip goes one cursor height above the mouse, then screen coordinates are
                    // converted to this control's client coordinates.
                    pt = new Point(pt.X, pt.Y - Cursor.Size.Height);
					pt = this.PointToClient(pt);
				}
				this.tooltip.DisplayTrackingToolTip(this, pt);
					
				// enable only closing mechanism
				hideToolTipTimer.Start();
			}
		}

		/// <summary>
		/// Method to hide tooltip
		/// </summary>
		private void OnHideToolTip(object sender, EventArgs e) 
		{
			// stop both tooltip timers
			showToolTipTimer.Stop();
			hideToolTipTimer.Stop();

			// hide tooltip if active ...
			if(tooltipActive == true) 
			{
				tooltipActive = false;
				tooltip.HideTrackingToolTip(this);
			}  
		}

		/// <summary>
		/// Method to check if keyboard focus is gained only through WM_TAB key
		/// </summary>
		/// <returns>true if no cross keyboard events were triggered</returns>
		private bool IsFocusGainedThroughTabKey(KeyEventArgs e) 
		{
			bool isTab = false;
			bool isShift = e.Shift;

			if(e.KeyCode == Keys.Tab) 
			{
				isTab = true;
			}

			// Shift+Tab counts only when forceTabKeyFocus is set. The flag is cleared here, so it
			// applies to one key event.
			if(this.Focused == true && isTab == true && (isShift == false || 
				this.forceTabKeyFocus == true) && e.Control == false && e.Alt == false) 
			{
				this.forceTabKeyFocus = false;
				return true;
			}
			return false;
		}

		private void DoPerformClick(TabPageEx tabPage) 
		{
			const int WM_LBUTTONDOWN = 0x0201;

			Rectangle tabRect = tabPage.TabRectangle;

			// calculate middle point...
			Point midlePoint = new Point(tabRect.Left + tabRect.Width / 2, 
				tabRect.Top + tabRect.Height / 2);

			// send the mouse click
			WindowsAPI.SendMessage(this.Handle, WM_LBUTTONDOWN, 0, 
				WindowsAPI.MAKELPARAM(midlePoint.X, midlePoint.Y));
		}

		/// <summary>
		/// Method to 'refresh' tabpages visibility
		/// </summary>
		private void DoUpdateTabPagesVisibility(bool grabFocus) 
		{
			// speed up scanning when we need to update tabpages visibility,
			if(this.updateTabPageVisibility == false) return;

			// update tabpages visibility
			for(int i = 0; i < this.tabPages.Count; i++) 
			{
				TabPageEx tabPage = this.tabPages[i];

				// show selected tabpage
				if(i == this.selectedTabIndex) 
				{
					if(tabPage.Visible == false) 
					{
						tabPage.Visible = true;

						// When SetFocus overload is used with bool argument
						// SetFocus sets focus to new tabcontrol tabpage, and removes focus from
						// current tabpage. Whenever a tabpage loses focus it's FocusDataChanged event
						// is fired (the private variable focused is set to false) so when the
						// tabpage is brought forward again, it does not have set focus, this is just a
						// dummy workaround for the SetFocus(bool) to work again. Another, attachment is
						// that you can't just set tabpage 'focused' variable to true as this will not fire
						// the focusChanged event which is used to update tabindicators etc.

						// don't use this when tabpagefocus has to be grabed by keyboard, only
						// used in all other cases, to check that 'false' is passed as argument,
						// means that the SetFocus operation is implicitly done without user interaction either
						// through keyboard or mouse etc
						if(this.keyboardTabsNavigation == false) 
						{
							this.SetTabPageFocus(tabPage);
						}
					}
				}
					// hide other visible tabpages
				else 
				{
					if(tabPage.Visible == true) 
					{
						// before making a tabpage invisible, make sure tabcontrol's  selected tabpage
						// is made visible, that will prevent from overlaping and cliping 
						// with tabpages with the same parent by Backcolor
						if(this.selectedTabIndex != -1 && this.selectedTabIndex < this.tabPages.Count) 
						{
							TabPageEx selectedPage = this.tabPages[this.selectedTabIndex];
                                                        
							if(selectedPage.Visible == false) 
							{
								selectedPage.Visible = true;
							}

							if(this.keyboardTabsNavigation == false) 
							{
								this.SetTabPageFocus(selectedPage);
							}
						}

						// make current visible tab invisible...
						tabPage.Visible = false;
					}
				}
			}

			// restore tabcontrol focused state if pressed by keyboard
			if(grabFocus == true && 
				this.keyboardTabsNavigation == true) 
			{
				this.Focus();
			}
		}

		/// <summary>
		/// Method to 'refresh' selected background color/image area
		/// </summary>
		private void UpdateSelectedTabPageBackground() 
		{
			// check if XP Theme is enable and used...
			if(this.tabsStyle == TabsStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled() == true &&
				this.selectedTabIndex != -1 && this.selectedTabIndex < this.tabPages.Count) 
			{
				TabPageEx page = this.tabPages[this.selectedTabIndex];
				page.Invalidate();
			}
		}

		/// <summary>
		/// Method to clear all tabRectangles, usually called prior to recalculate
		/// tabs layouts in multiline modality
		/// </summary>
		private void ClearTabRectangles() 
		{
			for(int i = 0; i < this.tabPages.Count; i++) 
			{
				TabPageEx page = this.tabPages[i];
				// Empty rectangles mark tabs that have not been laid out yet.
				page.tabRectangle = Rectangle.Empty;
			}
		}		

		/// <summary>
		/// Private method to handle magic scrolled tabs and force tabpages 
		/// to appear on left side
		/// </summary>
		internal void ForceLeftSidePageVisible(int index) 
		{
			// A negative index is not rejected here.
			if(index < this.tabPages.Count) 
			{
				// update visible tabs...
				this.FirstVisiblePageIndex = index;
                    
				// set tabindex to visible tab
				SelectedTabIndex = index;
			}
		}

		/// <summary>
		/// Method to force newly selected page to appear at rugh side, e.g we
		/// have TabPage at index 10, and we need to display it at the very right side
		/// we should probably scroll all the tabs ...
		/// </summary>
		/// <param name="index"></param>
		internal void ForceRightSidePageVisible(int index) 
		{
			// update last visible index ...
			LastVisiblePageIndex = index;
                
			int currentSelectedTabWidth = -1;

			// get the width of tab, which should be forced visible to the far right side
			using(Graphics g = Graphics.FromHwnd(this.Handle)) 
			{
				currentSelectedTabWidth = GetTabWidth(g, tabPages[index]);
			}

			// calculate visible region starting from right side arrow
			int arrowLeftXPos = LeftArrowXPos();	// take up/down buttons into consideration

			// Space left of the arrow buttons after reserving the target tab. For example, arrows
			// at 300 and a 60-pixel tab give 239.
			int possibleTabPagesLeftX = arrowLeftXPos - currentSelectedTabWidth - 1; 

			// left position of the first visible tab
			int firstVisibleLeftXPos = tabPages[FirstVisiblePageIndex].Left;

			// calculate each index of tab until we have sufficient space to display a tab at 
			// the far right side
			int totalTabsDisplayWidth = 0;
			// Walks left, adding the widths of earlier tabs until they no longer fit. For example,
			// with the first visible tab at 0 and widths of 80: 239-80=159, 239-160=79,
			// 239-240=-1. Only two earlier tabs fit, so FirstVisiblePageIndex becomes i+1.
			for(int i = index - 1; i >= 0; i--) 
			{
				TabPageEx previousPage = tabPages[i];
				int pageWidth = previousPage.TabRectangle.Width;

				// update total tabs display width
				totalTabsDisplayWidth += pageWidth;

				if(possibleTabPagesLeftX - totalTabsDisplayWidth < firstVisibleLeftXPos) 
				{
					// If every earlier tab fits, this is never reached. In that case only
					// LastVisiblePageIndex changes and the selection stays as it is.
					FirstVisiblePageIndex	= i + 1;
					SelectedTabIndex		= index;
					return;
				}
			}
		}

		/// <summary>
		/// Method to find a valid index for selectedTabIndex when the current selected
		/// tab is removed or hidden
		/// </summary>
		internal int GetSafeNewSelectedIndexAfterHidingTab(int index) 
		{
			TabPageEx previousPage = null;
			if((index - 1) >= 0) 
			{
				previousPage = tabPages[index - 1];
			}

			TabPageEx nextPage = null;
			if((index + 1) < tabPages.Count) 
			{
				nextPage = tabPages[index + 1];
			}

			// Only the immediate neighbours are tried, the previous one first, and only HideTab is
			// checked, not Enabled. Index 0 is the fallback even when that tab is hidden.
			if((index - 1) >= 0 && previousPage.HideTab == false) 
			{
				return index - 1;
			} 
			else if((index + 1) < tabPages.Count && nextPage.HideTab == false) 
			{
				return index + 1;
			}
			return 0;
		}

		/// <summary>
		/// Returns true if horizontal text orientation is set and if
		/// tabs location is set to Left or Right
		/// </summary>
		/// <returns></returns>
		private bool IsHorizontalText() 
		{
			if(this.horizontalText) 
			{
				if(this.tabsLocation == TabsLocation.Left || 
					this.tabsLocation == TabsLocation.Right) 
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Returns true if using one of OneNote tabstyles
		/// </summary>
		/// <returns></returns>
		internal bool IsOneNoteTabStyle() 
		{
			if(this.tabsStyle == TabsStyle.OneNote ||
				this.tabsStyle == TabsStyle.OneNoteLuna ||
				this.tabsStyle == TabsStyle.OneNoteSystem ||
				this.tabsStyle == TabsStyle.OneNoteCustom) 
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// Method to force-resume tabcontrol tabpages/rows calculation and positioning when original metrics has changed
		/// (Note! only inernally this method is used for property {TabsFitting} MultiLine value and not
		/// setting the value explicitly !!)
		/// </summary>
		internal void UpdateMultilineDimensions() 
		{
			// do nothing if control it is not initialized...
			if(initialized == false) return;
                    
			// mark need calculation bool as true
			this.needRowTableCalculation = true;

			// call calculate rectangles becase bounds are not needed yet
			// note! the rows count, and table can be and will be retreived on demand
			// at later point, or we can call CalculateRowsTable() here first
			// to initialize required rows array to proper dimmensions
			this.CalculateRowsTable(null);

			// update tabpage bounds
			this.UpdateTabPagesBounds();
		}

		/// <summary>
		/// Method to check if arrows are being used as tabsfitting style
		/// </summary>
		internal bool IsScrollableTabsStyle() 
		{
			return (tabsFitting == TabsFitting.ShowArrows || tabsFitting == TabsFitting.FixedWidth);
		}

		/// <summary>
		/// Method to check if new index needs a page visibility shift to the left
		/// This method is usually called when an update is about to come from one
		/// tabcontrol's tabpage's property, and we want to force the update only
		/// if the change refers to the visible TabPages
		/// </summary>
		internal bool NeedsForceLeftPageVisibility(int index) 
		{
			return (index < this.FirstVisiblePageIndex);
		}

		/// <summary>
		/// Method to check if new index needs a page visibility shift to the right
		/// This method is usually called when an update is about to come from one
		/// tabcontrol's tabpage's property, and we want to force the update only
		/// if the change refers to the visible TabPages
		/// </summary>
		internal bool NeedsForceRightPageVisibility(int index) 
		{
			bool hasDisplayableSpace = false;
			// LastVisiblePageIndex must be a valid index into tabPages.
			TabPageEx lastVisibleTabPage = this.tabPages[this.LastVisiblePageIndex];
			Rectangle lastVisibleTabPageRectangle = lastVisibleTabPage.TabRectangle;

			int lastVisibleTabRightX = lastVisibleTabPageRectangle.Right;			

			// take arrow buttons in account
			int xPosToDisablePageVisibility = LeftArrowXPos();

			// check if there is space to display a next tabpage. This is need to check for
			// example when there is only say two visible tabpages and we want to set value of the
			// second tabpage to be displayed as first. Meaning, that second tabpage won't be
			// to the right of the first tabpage and only the first one will be displayed, so the
			// scroll issue shoudn't be invoked in that case
			if(lastVisibleTabRightX < xPosToDisablePageVisibility) 
			{
				hasDisplayableSpace = true;
			}

			// The last visible tab also needs a scroll when its right edge has reached the arrow
			// buttons.
			return (index > LastVisiblePageIndex || (index == LastVisiblePageIndex && hasDisplayableSpace == false));
		}

		/// <summary>
		/// Passes a message to this control's window procedure
		/// </summary>
		internal void PassMsg(ref Message m)
		{
			this.WndProc(ref m);
		}

		#endregion Internal Methods
	}
}
