/*
 * Lays out and paints the tab strip: the glyph buttons (close, right arrow, left arrow), the tabs
 * in every fitting mode, and the row table used for multi-line tabs. DrawTabs picks a tab width
 * for the current fitting mode and a start position for the current tabs location. It then calls
 * DrawTab for each page, which moves the shared top/left cursor forward by ref; in multi-line mode
 * it walks the rows from last to first. CalculateRowsTable measures every page to get a row count.
 * CalculateRowsLayout then sets each TabsRowHelper's StartIndex/EndIndex, moving tabs between
 * neighbouring rows with PushTabsUp and PushTabsDown until each row fits. Layout state lives in
 * shared fields (multilineRows, numberOfMutilineRows, needRowTableCalculation, tabWidth, the
 * visible-page indexes), and DrawGlyphs rewrites closeRect, rightArrowRect and leftArrowRect on
 * every paint that reaches it.
 */
#region Using Directives

using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

using SharpLibrary.Collections;

using SharpLibrary.General;
using SharpLibrary.Win32;

#endregion

namespace SharpLibrary.WinControls
{
	public partial class TabControlEx : ControlEx, ISupportInitialize
	{
		#region Glyphs handling
		/// <summary>
		/// Function to draw the glyphs
		/// </summary>
		/// <param name="g">The graphics object</param>
		private void DrawGlyphs(Graphics g)
		{
			// Glyphs exist only in the ShowArrows and FixedWidth modes; in any other mode nothing
			// is painted, and the three glyph rectangles keep whatever values an earlier paint
			// left in them.
			if (!(tabsFitting == TabsFitting.ShowArrows || tabsFitting == TabsFitting.FixedWidth))
				return;

			// The glyph image lists are rebuilt lazily, once per request; the flag is cleared
			// first so later paints reuse the lists until something sets it again.
			if (updateGlyphsImageList)
			{
				updateGlyphsImageList = false;
				UpdateGlyphsImageList();
				UpdateOffice2003GlyphsImageList();
			}

			// These are the two colors Draw3DRect uses to frame the hot glyph; while a mouse
			// button is held down on a glyph both colors are replaced, so the frame changes with
			// the pressed state.
			Color shadow = Color.FromArgb(128, SystemColors.Control);
			Color darkShadow = SystemColors.ControlText;
			if (mouseButtonDownOnGlyph)
			{
				shadow = SystemColors.ControlText;
				darkShadow = ColorUtil.VSNetBackgroundColor;
			}

			Rectangle tabsArea =  TabsArea;
			// Strip length is the glyph cells plus 3 pixels: 3 × 14 + 3 = 45 with the close
			// button, 2 × 14 + 3 = 31 without it; vertical strips get 3 more.
			int glyphAreaWidth = 45;
			if (!showClose)
			{
				glyphAreaWidth = 31;
			}
			if (!HasHorizontalTabs())
			{
				glyphAreaWidth += 3;
			}
			
			Rectangle backgroundRectangle = Rectangle.Empty;
			// Horizontal strips start at the left arrow's x position and span the tabs area
			// height. On the right, or on the left with horizontal text placed at the top, the
			// strip sits at the bottom end of the tabs area; otherwise on the left it sits at the
			// top.
			if (HasHorizontalTabs())
			{
				backgroundRectangle = new Rectangle(LeftArrowXPos(), tabsArea.Top, glyphAreaWidth, tabsArea.Height);
			}
			else if (tabsLocation == TabsLocation.Right || 
					(tabsLocation == TabsLocation.Left && IsHorizontalText() && leftTabsTop)) 
			{
				backgroundRectangle = new Rectangle(tabsArea.Left, tabsArea.Bottom - glyphAreaWidth, tabsArea.Width, glyphAreaWidth);
			} 
			else if (tabsLocation == TabsLocation.Left)
			{
				backgroundRectangle = new Rectangle(tabsArea.Left, tabsArea.Top, tabsArea.Width, glyphAreaWidth);
			}
			
			// The flag stays set only while the strip background and its theme border are painted,
			// and it is cleared straight after.
			drawingGlyphBackground = true;
			Rectangle backgroundRectangle2 = backgroundRectangle;
			// Under an enabled XP theme the background is stretched 1 or 2 pixels toward the page
			// edge, e.g. Top adds 1 to the height and Right moves left by 2 and widens by 2, so it
			// meets the page border.
			if (tabsStyle == TabsStyle.XPTheme && SharpLibrary.Win32.WindowsAPI.IsWindowsXPThemeEnabled())
			{
				if (tabsLocation == TabsLocation.Top)
				{
					backgroundRectangle2 = new Rectangle(backgroundRectangle.Left, backgroundRectangle.Top, backgroundRectangle.Width, backgroundRectangle.Height + 1);
				}
				else if (tabsLocation == TabsLocation.Bottom)
				{
					backgroundRectangle2 = new Rectangle(backgroundRectangle.Left, backgroundRectangle.Top - 2, backgroundRectangle.Width, backgroundRectangle.Height);
				}
				else if (tabsLocation == TabsLocation.Left)
				{
					backgroundRectangle2 = new Rectangle(backgroundRectangle.Left, backgroundRectangle.Top, backgroundRectangle.Width + 2, backgroundRectangle.Height);
				} 
				else if (tabsLocation == TabsLocation.Right)
				{
					backgroundRectangle2 = new Rectangle(backgroundRectangle.Left - 2, backgroundRectangle.Top, backgroundRectangle.Width + 2, backgroundRectangle.Height);
				}
			}
			DrawTabsBackground(g, backgroundRectangle2, false);
			
			// Redraws the theme border along the edge that faces the page, plus a single corner
			// pixel, because the widened background painted over it.
			if (tabsStyle == TabsStyle.XPTheme && SharpLibrary.Win32.WindowsAPI.IsWindowsXPThemeEnabled() && xpThemeBorderColor != Color.Empty)
			{
				using (Pen borderPen = new Pen(xpThemeBorderColor))
				{
					if (tabsLocation == TabsLocation.Top)
					{
						g.DrawLine(borderPen, new Point(backgroundRectangle2.Left, backgroundRectangle2.Bottom - 1), 
							new Point(backgroundRectangle2.Right - 1, backgroundRectangle2.Bottom - 1));
					}
					else if (tabsLocation == TabsLocation.Bottom)
					{
						g.DrawLine(borderPen, new Point(backgroundRectangle2.Left, backgroundRectangle2.Top + 1), 
							new Point(backgroundRectangle2.Right - 1, backgroundRectangle2.Top + 1));
						DrawUtil.DrawPoint(g, xpThemeBorderColor, backgroundRectangle2.Right - 1, backgroundRectangle2.Top);
					}
					else if (tabsLocation == TabsLocation.Left)
					{
						g.DrawLine(borderPen, new Point(backgroundRectangle2.Right - 2, backgroundRectangle2.Top),
							new Point(backgroundRectangle2.Right - 2, backgroundRectangle2.Bottom - 1));
						DrawUtil.DrawPoint(g, xpThemeBorderColor, backgroundRectangle2.Right - 1, backgroundRectangle2.Top);
					}
					else if (tabsLocation == TabsLocation.Right) 
					{
						g.DrawLine(borderPen, new Point(backgroundRectangle2.Left + 1, backgroundRectangle2.Top),
							new Point(backgroundRectangle2.Left + 1, backgroundRectangle2.Bottom - 1));
						DrawUtil.DrawPoint(g, xpThemeBorderColor, backgroundRectangle2.Left, backgroundRectangle2.Bottom - 1);
					}
				}
			}
			drawingGlyphBackground = false;

			// The brush fills each glyph cell before its image is drawn, except in Office2003
			// style, which paints its own glyph background, and when BackColor is Transparent,
			// where nothing is filled.
			using (Brush backBrush = new SolidBrush(GetTabAreaBackColor()))
			{

				// Set the correct top
				int bottom = -1;
				// bottom is the y of the first glyph cell. For horizontal tabs it centres a
				// 14-pixel glyph: with Top 0 and Height 24, (24 - 14) / 2 + 1 = 6. Vertical strips
				// start 17 pixels above the bottom, or at 3 on the left with bottom-up text.
				if (HasHorizontalTabs())
				{
					bottom = tabsArea.Top + (tabsArea.Height - 14)/2 + 1;
				}
				else if (tabsLocation == TabsLocation.Left && horizontalText && leftTabsTop)
				{
					bottom = tabsArea.Bottom - 17;
				}
				else if (tabsLocation == TabsLocation.Left)
				{
					bottom = 3;
				}
				else if (tabsLocation == TabsLocation.Right)
				{
					bottom = tabsArea.Bottom - 17;
				}

				int left = -1;
				// left starts 3 pixels inside the right edge for horizontal tabs; each glyph then
				// moves 14 pixels left: close at Right - 17, right arrow at Right - 31, left arrow
				// at Right - 45. Without the close button the arrows take the first two slots.
				if (HasHorizontalTabs())
				{
					left = tabsArea.Right - 3;
				}
				else if (tabsLocation == TabsLocation.Left)
				{
					left = tabsArea.Left + (tabsArea.Width - 14)/2 + 1;
				}
				else if (tabsLocation == TabsLocation.Right)
				{
					left = tabsArea.Left + (tabsArea.Width - 14)/2 + 1;
				}

				int verticalOffset = 0;

				// Draw tab spliters on the left side
				Matrix oldMatrix = g.Transform;
				// A fresh rotation matrix is built for each glyph on vertical strips, because its
				// pivot is the glyph's own corner; oldMatrix holds the caller's transform so it
				// can be put back after each image.
				Matrix matrix = new Matrix();

				// Office2003 style draws from its own image list. In both lists the indexes used
				// are 0/1 for the enabled/disabled left arrow, 2/3 for the right arrow and 4 for
				// close.
				ImageListEx imageList = glyphsImageList;
				if (tabsStyle == TabsStyle.Office2003)
				{
					imageList = office2003GlyphsImageList;
				}

				if (showClose)
				{
					
					// On the left the image is turned −90° about (left, bottom + 14) and drawn 14
					// pixels lower, at the pivot itself; after rotation it fills exactly the 14×14
					// cell at (left, bottom). On the right, +90° about (left, bottom) with offset
					// −14 lands in the same cell.
					if (tabsLocation == TabsLocation.Left && !ShouldForceLeftTabsTop)
					{
						matrix.RotateAt(-90, new Point(left, bottom + 14), MatrixOrder.Append);
						verticalOffset = 14;
						closeRect = new Rectangle(left, bottom, 14, 14);
					}
					else if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
					{
						matrix.RotateAt(90, new Point(left, bottom), MatrixOrder.Append);
						verticalOffset = -14;
						closeRect = new Rectangle(left, bottom, 14, 14);
					} else
					{
						left -= 14;
						closeRect = new Rectangle(left, bottom, 14, 14);
					}
					
					// With a transparent BackColor the cell is left unfilled so the background
					// already painted shows through.
					if (BackColor != Color.Transparent)
					{
						if (tabsStyle == TabsStyle.Office2003)
						{
							Rectangle cr = new Rectangle(closeRect.Left, closeRect.Top, closeRect.Width, closeRect.Height);
							this.DrawOffice2003GlyphBackground(g, tabsArea, cr, -1);
						} 
						else
						{
							g.FillRectangle(backBrush, closeRect.Left, closeRect.Top, closeRect.Width, closeRect.Height);
						}
					}

					// The rotation is applied only for the duration of the image draw. The 3D
					// frame below is drawn with the original transform, so it uses the unrotated
					// closeRect.
					if ((tabsLocation == TabsLocation.Left || tabsLocation == TabsLocation.Right))
					{
						g.Transform = matrix;
					}
					// While pressed, the image is shifted by one pixel in the drawing space; the
					// exact shift differs per location because of the rotation.
					if (currentGlyphHit == TabControlHit.CloseButton && mouseButtonDownOnGlyph)
					{
						if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
						{
							imageList.DrawImage(g, left + 1, bottom + verticalOffset, 4);
						}
						else if (tabsLocation == TabsLocation.Left)
						{
							imageList.DrawImage(g, left - 1, bottom + 1 + verticalOffset, 4);
						}
						else 
						{
							imageList.DrawImage(g, left + 1, bottom + 1, 4);
						}
					}
					else
					{
						if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
						{
							imageList.DrawImage(g, left, bottom + 1 + verticalOffset, 4);
						} 
						else
						{
							imageList.DrawImage(g, left, bottom + verticalOffset, 4);
						}
					}
					if ((tabsLocation == TabsLocation.Left || tabsLocation == TabsLocation.Right))
					{
						g.Transform = oldMatrix;
					}

					// The close frame is drawn whenever the close button is hot, whereas each
					// arrow frame also requires that arrow to be enabled.
					if (currentGlyphHit == TabControlHit.CloseButton)
					{
						DrawUtil.Draw3DRect(g, closeRect, shadow, darkShadow);
					}
				}
				
				// Without a close button the rotation offsets for the arrows still have to be set,
				// because the close block above that normally sets them was skipped.
				if (!showClose)
				{
					if (tabsLocation == TabsLocation.Left && !ShouldForceLeftTabsTop)
					{
						verticalOffset = 14;
					}
					else if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
					{
						verticalOffset = -14;
					}
				}

				// Advances one 14-pixel cell to the right arrow; on vertical strips the cursor
				// moves only if the close glyph took the first cell, so the right arrow otherwise
				// reuses that position.
				if (HasHorizontalTabs())
				{
					left -= 14;
				}
				else if (tabsLocation == TabsLocation.Left && ShouldForceLeftTabsTop && showClose)
				{
					bottom -= 14;
				}
				else if (tabsLocation == TabsLocation.Left && showClose)
				{
					bottom += 14;
				}
				else if (tabsLocation == TabsLocation.Right && showClose)
				{
					bottom -= 14;
				}
				// Recorded in a field on every paint through this path, so it always matches where
				// the arrow was last drawn.
				rightArrowRect = new Rectangle(left, bottom, 14, 14);

				// The disabled variant sits one index after the enabled one: 2 when the right
				// arrow is enabled, 3 when it is not.
				int glyphIndexOverride = IsRightArrowEnabled() ? 2 : 3;
				if (BackColor != Color.Transparent)
				{
					if (tabsStyle == TabsStyle.Office2003)
					{
						Rectangle rr = new Rectangle(rightArrowRect.Left, rightArrowRect.Top, rightArrowRect.Width, rightArrowRect.Height);
						this.DrawOffice2003GlyphBackground(g, tabsArea, rr, -1);
					} 
					else
					{
						g.FillRectangle(backBrush, rightArrowRect.Left, rightArrowRect.Top, rightArrowRect.Width, rightArrowRect.Height);
					}
				}
				// The pivot moved with the cell, so the previous matrix is disposed and a new one
				// is rotated about the right arrow's corner.
				if (tabsLocation == TabsLocation.Left && !ShouldForceLeftTabsTop)
				{
					if (matrix != null)
						matrix.Dispose();
					matrix = new Matrix();
					matrix.RotateAt(-90, new Point(left, bottom + 14), MatrixOrder.Append);
				}
				else if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
				{
					if (matrix != null)
						matrix.Dispose();
					matrix = new Matrix();
					matrix.RotateAt(90, new Point(left, bottom), MatrixOrder.Append);
				}

				if ((tabsLocation == TabsLocation.Left || tabsLocation == TabsLocation.Right))
				{
					g.Transform = matrix;
				}

				if (currentGlyphHit == TabControlHit.RightArrow && mouseButtonDownOnGlyph)
				{
					if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
					{
						imageList.DrawImage(g, left + 1, bottom + verticalOffset, glyphIndexOverride);
					}
					else if (tabsLocation == TabsLocation.Left)
					{
						imageList.DrawImage(g, left - 1, bottom + 1 + verticalOffset, glyphIndexOverride);
					}
					else 
					{
						imageList.DrawImage(g, left + 1, bottom + 1, glyphIndexOverride);
					}
				}
				else
				{
					if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
					{
						imageList.DrawImage(g, left, bottom + verticalOffset + 1, glyphIndexOverride);
					} 
					else
					{
						imageList.DrawImage(g, left, bottom + verticalOffset, glyphIndexOverride);
					}
				}
				if ((tabsLocation == TabsLocation.Left || tabsLocation == TabsLocation.Right))
				{
					g.Transform = oldMatrix;
				}

				// The frame marks hover or press only for an enabled arrow; a disabled hot arrow
				// is drawn without a frame.
				if (currentGlyphHit == TabControlHit.RightArrow && IsRightArrowEnabled())
				{
					DrawUtil.Draw3DRect(g, rightArrowRect, shadow, darkShadow);
				}

				// Same one-cell step as before, now to the left arrow, which is always the glyph
				// nearest the tabs.
				if (HasHorizontalTabs())
				{
					left -= 14;
				}
				else if (tabsLocation == TabsLocation.Left && ShouldForceLeftTabsTop)
				{
					bottom -= 14;
				}
				else if (tabsLocation == TabsLocation.Left)
				{
					bottom += 14;
				}
				else if (tabsLocation == TabsLocation.Right)
				{
					bottom -= 14;
				}
				leftArrowRect = new Rectangle(left, bottom, 14, 14);
				
				// Left arrow uses index 0 when enabled and 1 when disabled.
				int glyphIndex = IsLeftArrowEnabled() ? 0 : 1;
				if (BackColor != Color.Transparent)
				{
					if (tabsStyle == TabsStyle.Office2003)
					{
						Rectangle lr = new Rectangle(leftArrowRect.Left, leftArrowRect.Top, leftArrowRect.Width, leftArrowRect.Height);
						this.DrawOffice2003GlyphBackground(g, tabsArea, lr, -1);
					} 
					else
					{
						g.FillRectangle(backBrush, leftArrowRect.Left, leftArrowRect.Top, leftArrowRect.Width, leftArrowRect.Height);
					}
				}
				if (tabsLocation == TabsLocation.Left && !ShouldForceLeftTabsTop)
				{
					if (matrix != null)
						matrix.Dispose();
					matrix = new Matrix();
					matrix.RotateAt(-90, new Point(left, bottom + 14), MatrixOrder.Append);
					g.Transform = matrix;
				}
				else if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
				{
					if (matrix != null)
						matrix.Dispose();
					matrix = new Matrix();
					matrix.RotateAt(90, new Point(left, bottom), MatrixOrder.Append);
				}
				
				if ((tabsLocation == TabsLocation.Left || tabsLocation == TabsLocation.Right))
				{
					g.Transform = matrix;
				}
				if (currentGlyphHit == TabControlHit.LeftArrow && mouseButtonDownOnGlyph)
				{
					if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
					{
						imageList.DrawImage(g, left + 1, bottom + verticalOffset, glyphIndex);
					}
					else if (tabsLocation == TabsLocation.Left)
					{
						imageList.DrawImage(g, left - 1, bottom + 1 + verticalOffset, glyphIndex);
					}
					else 
					{
						imageList.DrawImage(g, left + 1, bottom + 1, glyphIndex);
					}
				}
				else
				{
					if (tabsLocation == TabsLocation.Right || ShouldForceLeftTabsTop)
					{
						imageList.DrawImage(g, left, bottom + verticalOffset + 1, glyphIndex);
					} 
					else
					{
						imageList.DrawImage(g, left, bottom + verticalOffset, glyphIndex);
					}
				}

				if ((tabsLocation == TabsLocation.Left || tabsLocation == TabsLocation.Right))
				{
					g.Transform = oldMatrix;
				}

				if (currentGlyphHit == TabControlHit.LeftArrow && IsLeftArrowEnabled())
				{
					DrawUtil.Draw3DRect(g, leftArrowRect, shadow, darkShadow);
				}

				// Only the last matrix built is still alive here; each earlier one was disposed
				// before it was replaced.
				if (matrix != null)
					matrix.Dispose();

				backBrush.Dispose();
			}
		}
		#endregion // Glyphs handling

		#region Tab Page handling
		/// <summary>
		/// Function to draw the tabs
		/// </summary>
		/// <param name="g">The graphics object</param>
		private void DrawTabs(Graphics g)
		{
			// canFit is passed to every DrawTab call; it is computed only in the ShrinkTabs and
			// MultiLine branches and stays false in the others.
			bool canFit = false;

			// Set the correct width, this depends on the tabsFitting property
			if (IsHorizontalText())
			{
				// Horizontal text on a vertical strip takes priority over the fitting mode: every
				// tab gets the widest tab's width and one row is used.
				tabWidth = GetGreatestTabWidth();
				numberOfMutilineRows = 1;
			}
			else if (tabsFitting == TabsFitting.ShrinkTabs)
			{
				// Shrinking resets scrolling to the first page. The width reported by CanTabsFit
				// is kept only when pages exist and do not fit; otherwise tabWidth becomes -1, as
				// in ShowArrows and FixedWidth.
				FirstVisiblePageIndex = 0;
				canFit = CanTabsFit(g, out tabWidth);
				if (tabPages.Count != 0 && !canFit)
				{
					// Leave tabWidth as is
				}
				else
				{
					tabWidth = -1;
				}
			}
			else if (tabsFitting == TabsFitting.FullWidth)
			{
				FirstVisiblePageIndex = 0;
				
				// This is the tab width when the tabsLayout is FullWidth
				if (tabPages.Count > 0)
				{
					// The strip length minus 2 is split evenly among the unhidden tabs, e.g. (402
					// - 2) / 4 = 100. Math.Max avoids dividing by zero when every tab is hidden;
					// with no pages tabWidth keeps its previous value.
					int unhiddenTabs = Math.Max(1, GetUnhiddenTabPageCount());
					if (HasHorizontalTabs())
					{
						tabWidth = (ClientRectangle.Width - 2) / unhiddenTabs;
					} else
					{
						tabWidth = (ClientRectangle.Height - 2) / unhiddenTabs;
					}
				}
			}
			else if (tabsFitting == TabsFitting.ShowArrows)
			{
				tabWidth = -1;
			}
			else if (tabsFitting == TabsFitting.MultiLine)
			{
				FirstVisiblePageIndex = 0;
				int requiredWidth;
				canFit = CanTabsFit(g, out requiredWidth);
				if (canFit)
				{
					numberOfMutilineRows = 1;
					tabWidth = -1;
				}
				else
				{
					// OneNote styles keep the tab that starts the current row 0 and force a full
					// row recalculation, so the row holding that page can be moved back to the
					// front after the relayout.
					int tabPageToMoveIndex = -1;
					if (IsOneNoteTabStyle())
					{
						if (multilineRows != null && multilineRows.Count > 1)
						{
							TabsRowHelper trh = (TabsRowHelper)multilineRows[0];
							tabPageToMoveIndex = trh.StartIndex;
						}
						needRowTableCalculation = true;
					}
					// If the multilineRows count is less or equal to 1
					// then use existing
					int count = multilineRows.Count;
					// The row table is rebuilt only when more than one row already exists;
					// UpdateTabPagesBounds then clears every page's bounds before the redraw.
					if (count > 1)
					{
						// Recalculate the row layout
						CalculateRowsTable(g);
					}
					// Set all the bounds of the TabPages to Rectangle.Empty
					UpdateTabPagesBounds();
					FirstVisiblePageIndex = 0;
					tabWidth = -1;

					if (IsOneNoteTabStyle() && tabPageToMoveIndex != -1)
					{
						int row = GetRowIndex(tabPageToMoveIndex);
						MoveRowToFront(row);
					}

			
					// Scrolling starts at the first unhidden page; if all pages are hidden it
					// stays at 0.
					for (int j = 0; j < tabPages.Count; j++)
					{
						TabPageEx page = tabPages[j];
						if ( !page.HideTab )
						{
							this.FirstVisiblePageIndex = j;
							break;
						}
					}
				}
			}
			else if (tabsFitting == TabsFitting.FixedWidth)
			{
				tabWidth = -1;
			}

			// Get the colors
			OneNoteColors oneNoteColors = null;

			if (IsOneNoteTabStyle())
			{
				// OneNote colors depend on the style and the selected tab; OneNoteCustom then
				// replaces them with the user-supplied set.
				oneNoteColors = ColorUtil.GetOneNoteColors(tabsStyle, selectedTabIndex);
			}

			if (tabsStyle == TabsStyle.OneNoteCustom)
			{
				oneNoteColors = oneNoteCustomColors;
			}

			// Set the correct initial top
			int backgroundMargin = firstTabMargin;
			// Under an enabled XP theme the first tab starts at the strip edge with no margin.
			if (tabsStyle == TabsStyle.XPTheme && SharpLibrary.Win32.WindowsAPI.IsWindowsXPThemeEnabled())
			{
				backgroundMargin = 0;
			}

			// Despite their names, for horizontal tabs top is the running x along the strip and
			// left is the fixed y. For vertical strips left is the running y and top is the fixed
			// x.
			int top = 0;
			if (HasHorizontalTabs())
			{
				if (tabsFitting == TabsFitting.ShowArrows || tabsFitting == TabsFitting.FixedWidth)
				{
					top = backgroundMargin;
				}
				else
				{
					top = 1;
				}
			}
			else if (tabsLocation == TabsLocation.Left)
			{
				top = 0;
			}
			else if (tabsLocation == TabsLocation.Right)
			{
				Rectangle cr = ClientRectangle;
				top = cr.Right - TabsAreaWidth;
			}

			int left = 1;
			// Tabs grow downward from the client top on the right, or on the left with horizontal
			// text at the top; otherwise on the left they grow upward from the client bottom,
			// which is why the stop test below uses <= for that case.
			if (HasHorizontalTabs())
			{
				Rectangle tabsAreaRect = TabsArea;
				left = tabsAreaRect.Top;
			}
			else if (tabsLocation == TabsLocation.Right || 
				(tabsLocation == TabsLocation.Left && IsHorizontalText() && leftTabsTop)) 
			{
				if (tabsFitting == TabsFitting.ShowArrows || tabsFitting == TabsFitting.FixedWidth)
				{
					Rectangle cr = ClientRectangle;
					left = cr.Top + backgroundMargin;
				}
				else 
				{
					Rectangle cr = ClientRectangle;
					left = cr.Top + 1;
				}
			} 
			else if (tabsLocation == TabsLocation.Left)
			{
				if (tabsFitting == TabsFitting.ShowArrows || tabsFitting == TabsFitting.FixedWidth)
				{
					Rectangle cr = ClientRectangle;
					left = cr.Bottom - backgroundMargin;
				}
				else 
				{
					Rectangle cr = ClientRectangle;
					left = cr.Bottom - 1;
				}
			}

			// Get the LeftArrowButtons position
			int backgroundRightXPos = LeftArrowXPos();
			// The glyph strip's start positions serve as limits: once a tab reaches them, the rest
			// of the pages are not drawn.
			int backgroundBottomYPos = LeftArrowYPos();

			// Helps keep track of the indexes of the first and last
			// page for walking forward
			LastVisiblePageIndex = 0;
			int tabsAreaHeight = TabsAreaHeight;
			// The single-row path serves every mode except MultiLine with more than one row.
			if (!(tabsFitting == TabsFitting.MultiLine) || (tabsFitting == TabsFitting.MultiLine && numberOfMutilineRows == 1))
			{
				for (int i = FirstVisiblePageIndex; i < tabPages.Count; i++)
				{
					TabPageEx page = tabPages[i];
					if ( !page.HideTab )
					{
						DrawTab(g, page, ref top, ref left, 0, false, tabsAreaHeight, oneNoteColors, canFit);
					} 
					else
					{
						// Hidden pages get an empty rectangle instead of keeping stale bounds from
						// an earlier layout.
						page.TabRectangle = Rectangle.Empty;
					}
					// Set for hidden pages too, so after an early return it names the last page
					// examined, hidden or not.
					LastVisiblePageIndex = i;
					if (HasHorizontalTabs())
					{
						// In the arrow and fixed-width modes, drawing stops as soon as the running
						// x reaches the glyph strip.
						if ((tabsFitting == TabsFitting.ShowArrows || tabsFitting == TabsFitting.FixedWidth) && top >= backgroundRightXPos)
						{
							return;
						}
					}
					else if (tabsLocation == TabsLocation.Left)
					{
						if (IsHorizontalText() && leftTabsTop)
						{
							if ((tabsFitting == TabsFitting.ShowArrows  || tabsFitting == TabsFitting.FixedWidth) && left >= backgroundBottomYPos)
							{					
								return;
							}
						}
						else if ((tabsFitting == TabsFitting.ShowArrows || tabsFitting == TabsFitting.FixedWidth) && left <= backgroundBottomYPos)
						{							
							return;
						}
					}
					else if (tabsLocation == TabsLocation.Right)
					{
						if (tabsFitting == TabsFitting.ShowArrows || tabsFitting == TabsFitting.FixedWidth)
						{
							if (left >= backgroundBottomYPos)
							{
								return;
							}
						}
					}
				}
			}
			else
			{
				// Layout style - MultiLine
				// Start drawing the tab pages from the rear to the beginning
				int count = multilineRows.Count - 1;
				// Rows are drawn from the last index down to 0. For Top, left starts at 0 and
				// grows by each row's height; for Bottom it starts at the client height and
				// shrinks. Either way row 0 ends up next to the page and is drawn last.
				int endIndex = 0;

				// This depends on the tab page location
				if (tabsLocation == TabsLocation.Top)
				{
					left = 0;
				}
				else if (tabsLocation == TabsLocation.Bottom)
				{
					left = ClientRectangle.Height;
				}
				else if (tabsLocation == TabsLocation.Right)
				{
					top = ClientRectangle.Right;
				}
				else if (tabsLocation == TabsLocation.Left)
				{
					top = ClientRectangle.Left;
				}
				int initialTop = top;
				int initialLeft = left;
				bool done = false;
				// endIndex is 0, so the loop runs exactly for i = count down to 0.
				for (int i = count; !done;)
				{
					// Move to the next row
					if (tabsLocation == TabsLocation.Bottom)
					{
						left -= GetMultilineRowHeight(i); 
					}
					else if (tabsLocation == TabsLocation.Right)
					{
						top -= GetMultilineRowHeight(i);
					}
					// The row index is stored in a field before the row's tabs are drawn.
					drawingRowIndex = i;
					TabsRowHelper trh = (TabsRowHelper)multilineRows[i];
					int startIndex = trh.StartIndex;
					int endIndex1 = trh.EndIndex;
					int rowWidth = GetRowWidth(startIndex, endIndex1);

					// Set the tabExtraWidth
					tabExtraWidth = 0;
					// The space left in the strip is spread across the row's visible tabs so each
					// row fills the width. With width 402, rowWidth 300 and 3 tabs, each gets (400
					// - 300) / 3 = 33 extra pixels, and the remainder 1 goes to lastTabRemainder.
					int numberOfTabs = GetNumberOfVisibleTabs(trh);
					if (HasHorizontalTabs())
					{
						if (numberOfTabs > 0)
						{
							tabExtraWidth = (ClientRectangle.Width - 2 - rowWidth) / numberOfTabs;
							lastTabRemainder = (ClientRectangle.Width - 2 - rowWidth) % numberOfTabs;
						}
					}
					else 
					{
						if (numberOfTabs > 0)
						{
							tabExtraWidth = (ClientRectangle.Height - 2 - rowWidth) / numberOfTabs;
							lastTabRemainder = (ClientRectangle.Height - 2 - rowWidth) % numberOfTabs;
						}
					}

					// Draw the tabs for the current row
					for (int j = startIndex; j <= endIndex1; j++)
					{
						TabPageEx page = tabPages[j];
						if ( !page.HideTab )
						{
							DrawTab(g, page, ref top, ref left, i, false, tabsAreaHeight, oneNoteColors, canFit);
						} 
						else
						{
							page.TabRectangle = Rectangle.Empty;
						}
					}

					// Move to the left
					if (tabsLocation == TabsLocation.Top || tabsLocation == TabsLocation.Bottom)
					{
						// After each row the running position goes back to the row start, and the
						// fixed coordinate steps to the next row.
						top = initialTop;
					}
					else if (tabsLocation == TabsLocation.Left || tabsLocation == TabsLocation.Right)
					{
						left = initialLeft;
					}
					
					// Move to the corect next row
					if (tabsLocation == TabsLocation.Top)
					{
						left += GetMultilineRowHeight(i);
					}
					if (tabsLocation == TabsLocation.Left)
					{
						top += GetMultilineRowHeight(i);
					}

					i--;
					if (i < endIndex)
					{
						done = true;
					}
				}
			}
		}

		/// <summary>
		/// Helper function to calculate the height of the row when they are more than one
		/// </summary>
		/// <param name="rowIndex">The 0-based index of the row; 1 is a valid entry for two rows tabcontrol style</param>
		/// <returns>Returns the calculated height for the row height</returns>
		int GetMultilineRowHeight(int rowIndex)
		{
			int tabsAreaHeight = TabsAreaHeight;
			// The default splits the tabs area evenly. For the listed styles with several rows, 3
			// pixels are reserved first, then 2 are added back to row 0 and 1 to the last row:
			// height 43 with 2 rows gives (40 / 2) + 2 = 22 and 20 + 1 = 21, summing to 43.
			int defaultRowHeight = tabsAreaHeight / multilineRows.Count;
			if (tabsStyle == TabsStyle.Standard || tabsStyle == TabsStyle.XPTheme || tabsStyle == TabsStyle.CustomImages || IsOneNoteTabStyle())
			{
				if (multilineRows.Count > 1)
				{
					defaultRowHeight = tabsAreaHeight - 3;
					defaultRowHeight /= multilineRows.Count;
					if (rowIndex == 0)
					{
						defaultRowHeight += 2;
					}
					else if (rowIndex == multilineRows.Count - 1)
					{
						defaultRowHeight += 1;
					}
				}
			}
			return defaultRowHeight;
		}

		/// <summary>
		/// Helper function to calculate the number of visible tabs in a tabrow
		/// </summary>
		/// <param name="trh">The TabsRowHelper</param>
		/// <returns>Returns the number of visible TabPages in the specified TabRow</returns>
		int GetNumberOfVisibleTabs(TabsRowHelper trh)
		{
			int num = 0;
			// Counts unhidden pages in the inclusive StartIndex..EndIndex range; the result is 0
			// when all are hidden, which DrawTabs checks before dividing.
			for (int i = trh.StartIndex; i <= trh.EndIndex; i++)
			{
				TabPageEx page = (TabPageEx)tabPages[i];
				if (!page.HideTab)
				{
					num++;
				}
			}
			return num;
		}

		/// <summary>
		/// Calculates the number of rows in the multiple row tab display. This function
		/// also calculates the proper layout of the pages.
		/// </summary>
		void CalculateRowsTable(Graphics g)
		{
			// Runs only when a recalculation was requested, and clears the request at the end of a
			// full calculation.
			if (!needRowTableCalculation)
				return;

			calculatingRowsTable = true;
			bool createdGraphics = false;
			// A graphics object is created if the caller has none, and it is disposed on both exit
			// paths.
			if (g == null)
			{
				g = CreateGraphics();
				createdGraphics = true;
			}
			int requiredWidth;
			bool canFit = CanTabsFit(g, out requiredWidth);
			if (canFit)
			{
				// When everything fits, a single row covers pages 0..Count-1; with no pages that
				// row has EndIndex -1.
				multilineRows = new ArrayList();
				TabsRowHelper trh = new TabsRowHelper(tabPages.Count);
				trh.StartIndex = 0;
				trh.EndIndex = tabPages.Count - 1; // zero-based
				multilineRows.Add(trh);
				if (createdGraphics)
				{
					g.Dispose();
				}
				return;
			}

			// Start calculating
			int width = 0;
			// Every page width is measured once and kept in pageWidthArray, with their sum in
			// width.
			pageWidthArray = new int[tabPages.Count];
			for (int i = 0; i < tabPages.Count; i++)
			{
				TabPageEx page = tabPages[i];
				int tabWidth = GetTabWidth(g, page);
				width += tabWidth;
				pageWidthArray[i] = tabWidth;
			}

			// Calculate the number of rows
			if (HasHorizontalTabs())
			{
				// Rows = total width / (strip length - 2) + 1; for example total 950 and client
				// width 402 give 950 / 400 + 1 = 3 rows.
				numberOfMutilineRows = width / (ClientRectangle.Width - 2) + 1;
			} 
			else
			{
				numberOfMutilineRows = width / (ClientRectangle.Height - 2) + 1;
			}

			// Calculate the layout if necessary
			if (numberOfMutilineRows > 1)
			{
				// Only a multi-row result needs start/end indexes; with one row multilineRows is
				// left unchanged here.
				CalculateRowsLayout();
			}
			
			// If necessary, dispose of the graphics object
			if (createdGraphics)
			{
				g.Dispose();
			}

			needRowTableCalculation = false;
			calculatingRowsTable = false;
		}

		/// <summary>
		/// Helper function to create an array with the arranged rows; this creates an even row layout
		/// </summary>
		/// <returns>Returns the array list with the rows</returns>
		private ArrayList CreateIdealRowsArray()
		{
			int numberOfPages = tabPages.Count;
			// Pages are split evenly and the leftover pages go one each to the last rows: 10 pages
			// in 3 rows gives 3, 3 and 4 tabs. Only the counts are set; indexes are assigned by
			// CalculateRowsLayout.
			int numberOfTabsPerRow = numberOfPages / numberOfMutilineRows;
			int remainder = numberOfPages % numberOfMutilineRows;
			int numRowsWithDefaultTabs = numberOfMutilineRows - remainder;

			multilineRows = new ArrayList(numberOfMutilineRows);
			int numberOfTabs = 0;
			// Also replaces the shared multilineRows field, so callers see the new rows even
			// before using the returned list.
			for (int i = 0; i < numberOfMutilineRows; i++)
			{
				numberOfTabs = numberOfTabsPerRow;
				if (i >= numRowsWithDefaultTabs)
				{
					numberOfTabs++;
				}
				multilineRows.Add(new TabsRowHelper(numberOfTabs));
			}
			return multilineRows;
		}

		/// <summary>
		/// Calculates the number of rows and the Start index and End index for each of the rows
		/// </summary>
		private void CalculateRowsLayout()
		{
			// Create the array list with the rows layout
			multilineRows = CreateIdealRowsArray();
			
			bool done = false;
			int startTabIndex = 0;
			// Used when we need to go through the rows again
			bool again = false;

			// Each pass hands consecutive page ranges to the rows from their tab counts. The
			// passes repeat until the last row is accepted through the fitting branch, or the row
			// count grows and the ideal split is rebuilt.
			while (!done)
			{
				again = false;
				for (int row = 0; row < multilineRows.Count; row++)
				{
					TabsRowHelper trh = (TabsRowHelper)multilineRows[row];
					// Start indexes chain from the previous row's end; any pushes that changed
					// that end are carried into this row.
					trh.StartIndex = startTabIndex;
					trh.EndIndex = trh.StartIndex + trh.NumberOfTabs - 1;
					bool canFit = CanTabsFitInRow(trh.StartIndex, trh.EndIndex);
					// A row holding a single tab is accepted even when it is too wide, because
					// tabs cannot be moved out of it.
					if (!canFit && trh.NumberOfTabs > 1)
					{
						// Push the tabs down
						// When the current row is the first row
						if (row == 0)
						{
							// The first row has no row above it, so its extra tabs can only go
							// down to the next row.
							PushTabsDown(trh, multilineRows, row);
						}
						// When the current row is not the first and not the last
						else if (row != (multilineRows.Count - 1))
						{
							// A middle row first gives tabs to the row above; if it is still too
							// wide, it then pushes tabs down.
							PushTabsUp(trh, multilineRows, row);
							canFit = CanTabsFitInRow(trh.StartIndex, trh.EndIndex);
							if (!canFit)
							{
								PushTabsDown(trh, multilineRows, row);
							}
						}
						// When the current row is the last row
						else
						{
							// The last row can only give tabs upward; if it still does not fit,
							// one more row is added and the pass restarts with a fresh even split.
							PushTabsUp(trh, multilineRows, row);
							canFit = CanTabsFitInRow(trh.StartIndex, trh.EndIndex);
							if (!canFit)
							{
								numberOfMutilineRows++;
								again = true;
							}
						}
					}
					else
					{
						// A fitting row records whether it can take more tabs, which PushTabsUp
						// checks when the row below overflows.
						SetCanAcceptMoreTabsFlag(trh, trh.StartIndex, trh.EndIndex);
						if (row == multilineRows.Count - 1)
						{
							done = true;
						}
					}
					// Carries this row's final end into the next row's start.
					startTabIndex = trh.EndIndex + 1;
				}
				if (again)
				{
					// Recreate the ideal rows array
					multilineRows = CreateIdealRowsArray();
					again = false;
				}
				// Every new pass lays out again from page 0.
				startTabIndex = 0;
			}
		}

		/// <summary>
		/// Moves the specified tabpage to the current position
		/// This is the main logic for the multipleline tabcontrol style
		/// </summary>
		/// <param name="currentRowHelper">Current TabRowHelper for the row</param>
		/// <param name="rows">The rows as ArrayList</param>
		/// <param name="currentRow">The zero-based index of the row</param>
		private void PushTabsUp(TabsRowHelper currentRowHelper, ArrayList rows, int currentRow)
		{
			bool fits = false;
			// The overflowing row is marked as full, so rows below cannot push tabs into it.
			currentRowHelper.CanAcceptMoreTabs = false;
			TabsRowHelper previousRowHelper = (TabsRowHelper)rows[currentRow - 1];
			// Moves tabs one at a time from the front of this row to the end of the row above,
			// while that row can still accept more. For example, rows 0..2 and 3..5 become 0..3
			// and 4..5; the current row's EndIndex never changes.
			while (!fits && previousRowHelper.CanAcceptMoreTabs)
			{
				previousRowHelper.NumberOfTabs = previousRowHelper.NumberOfTabs + 1;

				previousRowHelper.EndIndex = previousRowHelper.EndIndex + 1;
				currentRowHelper.StartIndex = currentRowHelper.StartIndex + 1;
				currentRowHelper.NumberOfTabs = currentRowHelper.NumberOfTabs - 1;

				SetCanAcceptMoreTabsFlag(previousRowHelper, previousRowHelper.StartIndex, previousRowHelper.EndIndex);
				// Stops once the shortened row fits, or when the row above reports it is full.
				fits = CanTabsFitInRow(currentRowHelper.StartIndex, currentRowHelper.EndIndex);
			}
		}
		#endregion // Tab Page handling
	} // End of TabControlEx
} // End of namespace WinControls
