using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Xml.Serialization;

namespace SharpLibrary.WinControls
{
    #region TabControlEx

    public partial class TabControlEx : ControlEx, ISupportInitialize
    {
        #region Private methods

        /// <summary>
        /// Gets the Office2003 fill color.
        /// </summary>
        /// <returns></returns>
        private Color GetOffice2003FillColor()
        {
            // Right and Bottom tabs use the start gradient color, Top and Left tabs the end color,
            // because the gradient runs in the opposite direction relative to the page area.
            if (tabsLocation == TabsLocation.Right || tabsLocation == TabsLocation.Bottom)
            {
                return Office2003SelectedTabStartGradient;
            }
            else
            {
                return Office2003SelectedTabEndGradient;
            }
        }

        /// <summary>
        /// Draws the custom Office2003 tabs background.
        /// </summary>
        /// <param name="g">The graphics object to draw with.</param>
        /// <param name="tabsArea">The tabs area.</param>
        /// <param name="state">The background state.</param>
        private void DrawOffice2003TabsBackground(Graphics g, Rectangle tabsArea, ButtonState state)
        {
            // Horizontal tab strips get a vertical gradient and vertical strips get a horizontal
            // one, so the shading always runs across the strip's short side.
            LinearGradientMode gradientMode = LinearGradientMode.Horizontal;
            if (HasHorizontalTabs() == true)
            {
                gradientMode = LinearGradientMode.Vertical;
            }

            // draw the background with specified tab gradients please
            if (state == ButtonState.Normal)
            {
                // Custom gradient colors are used only when both ends are set; if either is
                // Color.Empty, the shared Office2003 background is drawn instead.
                if (office2003TabStartGradient != Color.Empty && office2003TabEndGradient != Color.Empty)
                {
                    using (Brush brush = new LinearGradientBrush(tabsArea, office2003TabStartGradient, office2003TabEndGradient, gradientMode))
                    {
                        g.FillRectangle(brush, tabsArea);
                    }
                }
                else
                {
                    SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g, tabsArea, gradientMode, state);
                }
            }
            else if (state == ButtonState.Checked && office2003SelectedTabStartGradient != Color.Empty && office2003SelectedTabEndGradient != Color.Empty)
            {
                using (Brush brush = new LinearGradientBrush(tabsArea, office2003SelectedTabStartGradient, office2003SelectedTabEndGradient, gradientMode))
                {
                    g.FillRectangle(brush, tabsArea);
                }
            }
            else
            {
                SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g, tabsArea, gradientMode, state);
            }
        }

        /// <summary>
        /// Draws an Office2003 style glyph background.
        /// </summary>
        /// <param name="g">The graphics object to draw with.</param>
        /// <param name="tabsArea">The tabs area.</param>
        /// <param name="targetRect">The target rectangle holding the glyph.</param>
        /// <param name="rowIndex">The index of the row. Use -1 to ignore this parameter.</param>
        private void DrawOffice2003GlyphBackground(Graphics g, Rectangle tabsArea, Rectangle targetRect, int rowIndex)
        {
            // update the tabs area if required
            if (tabsFitting == TabsFitting.MultiLine && multilineRows != null && multilineRows.Count > 1 && rowIndex != -1)
            {
                // Every row is assumed to have the height of row 0, so a row's offset is its index
                // times that height.
                int rowHeight = GetMultilineRowHeight(0);
                int rowLeft = 0;
                // Worked example: with 3 rows of height 20 and bottom or right tabs, row 1 starts
                // at offset 20; with top or left tabs, it starts at (3 - 2) * 20 = 20, and row 0
                // starts at 40, because rows are counted from the far side.
                if (tabsLocation == TabsLocation.Bottom || tabsLocation == TabsLocation.Right)
                {
                    rowLeft = rowIndex * rowHeight;
                }
                else if (tabsLocation == TabsLocation.Top || tabsLocation == TabsLocation.Left)
                {
                    rowLeft = (multilineRows.Count - (rowIndex + 1)) * rowHeight;
                }

                // The row band is cut across the strip, so horizontal tabs narrow the height and
                // vertical tabs narrow the width.
                if (HasHorizontalTabs())
                {
                    tabsArea = new Rectangle(tabsArea.Left, tabsArea.Top + rowLeft, tabsArea.Width, rowHeight);
                }
                else
                {
                    tabsArea = new Rectangle(tabsArea.Left + rowLeft, tabsArea.Top, rowHeight, tabsArea.Height);
                }
            }

            // in order to draw the glyph background consistently off screen first let's draw the whole background
            if (ClientRectangle.Width <= 0 || ClientRectangle.Height <= 0)
            {
                return;
            }
            // The gradient is painted over the whole tabs area off screen, and only the glyph
            // rectangle is copied out. This keeps the glyph's background matching the tab strip
            // behind it, instead of stretching the full gradient over the small glyph rectangle.
            using (Bitmap bitmap = new Bitmap(ClientRectangle.Width, ClientRectangle.Height))
            {
                using (Graphics tempGraphics = Graphics.FromImage(bitmap))
                {
                    LinearGradientMode gradientMode = LinearGradientMode.Horizontal;
                    if (HasHorizontalTabs() == true)
                    {
                        gradientMode = LinearGradientMode.Vertical;
                    }

                    // draw the background with specified tab gradients please
                    if (office2003TabStartGradient != Color.Empty && office2003TabEndGradient != Color.Empty)
                    {
                        using (Brush brush = new LinearGradientBrush(tabsArea, office2003TabStartGradient, office2003TabEndGradient, gradientMode))
                        {
                            tempGraphics.FillRectangle(brush, tabsArea);
                        }
                    }
                    else
                    {
                        SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(tempGraphics, tabsArea, gradientMode, ButtonState.Normal);
                    }

                    // The clip is narrowed to the glyph rectangle for the copy and restored
                    // afterwards, so later drawing on g is not clipped.
                    Region newRegion = new Region(targetRect);
                    Region oldRegion = g.Clip;
                    g.Clip = newRegion;
                    // The source and destination rectangles are the same client coordinates, so
                    // the copied pixels line up exactly with the strip's gradient.
                    g.DrawImage(bitmap, targetRect, targetRect.Left, targetRect.Top, targetRect.Width, targetRect.Height, GraphicsUnit.Pixel);
                    g.Clip = oldRegion;
                }
            }
        }

        /// <summary>
        /// Draws the standard tabs background.
        /// </summary>
        /// <param name="g">The graphics object to draw with.</param>
        /// <param name="tabsArea">The tabs area.</param>
        private void DrawStandardTabsBackground(Graphics g, Rectangle tabsArea)
        {
            // we need to draw an extra top margin
            Rectangle dataRectangle = Rectangle.Empty;
            // With more than one standard-style row, only the first row draws the strip background
            // and adornment line; the other rows return here so the line is not drawn again across
            // inner rows.
            bool multiLineFirstRow = this.IsMultiLineFirstRow();
            if (IsStandardTabsMultilineCase() && multiLineFirstRow == false)
            {
                return;
            }

            if (tabsLocation == TabsLocation.Top)
            {
                // The top margin is removed from the tabs area, so lines placed relative to
                // dataRectangle sit below that margin.
                dataRectangle = new Rectangle(tabsArea.Left, tabsArea.Top + TAB_AREA_TOP_MARGIN, tabsArea.Width, tabsArea.Height - TAB_AREA_TOP_MARGIN);
                if (this.IsSpecialBorder())
                {
                    // draw an additional bottom line in the tabs area so we can incorporate the line below the tabs in the tabs area for the sake of clarity
                    g.DrawLine(SystemPens.ControlLight, tabsArea.Left, tabsArea.Bottom - 2, tabsArea.Left + tabsArea.Width - 1, tabsArea.Bottom - 2);
                    // These two lines occupy the last two pixel rows of the tabs area: a light
                    // line, then a lighter line, which reads as the top of the page border.
                    g.DrawLine(SystemPens.ControlLightLight, tabsArea.Left, tabsArea.Bottom - 1, tabsArea.Left + tabsArea.Width - 1, tabsArea.Bottom - 1);
                    
                    // compensate a pixel wrong presentation at the end of the line
                    SharpLibrary.General.DrawUtil.DrawPoint(g, SystemColors.ControlDarkDark, TabsArea.Width - 1, TabsArea.Bottom - 2);
                    // The end pixels are painted dark so the light lines meet the page area's
                    // right border edge without a bright gap. These calls use the TabsArea
                    // property rather than the tabsArea parameter.
                    SharpLibrary.General.DrawUtil.DrawPoint(g, SystemColors.ControlDarkDark, TabsArea.Width - 1, TabsArea.Bottom - 1);
                    SharpLibrary.General.DrawUtil.DrawPoint(g, SystemColors.ControlDark, TabsArea.Width - 2, TabsArea.Bottom - 1);
                }
                else if (IsOneNoteTabStyle() == true)
                {
                    // draw an additional bottom line like the border and make the whole line bold

                    // extra dark line first
                    Color lineColor = Color.Empty;
                    // OneNoteCustom takes its colors from oneNoteCustomColors; the other OneNote
                    // styles take theirs from ColorUtil. The fill color also depends on the
                    // selected tab index.
                    if (tabsStyle == TabsStyle.OneNoteCustom)
                    {
                        lineColor = oneNoteCustomColors.DarkColor;
                    }
                    else
                    {
                        lineColor = SharpLibrary.General.ColorUtil.GetOneNoteDarkColor(tabsStyle);
                    }
                    // The dark line is drawn 3 pixels above the data rectangle's bottom, and the
                    // gap below it is then filled by GetTabsToTabPagesArea, so the tabs join the
                    // page with one bold edge.
                    DrawLineAdorment(g, lineColor, dataRectangle.Left, dataRectangle.Bottom - 3, dataRectangle.Left + dataRectangle.Width - 1, dataRectangle.Bottom - 3);

                    // then fill the area between the tabs and the pages please
                    Rectangle extraFillRect = GetTabsToTabPagesArea(tabsArea);
                    Color fillColor = Color.Empty;
                    if (tabsStyle == TabsStyle.OneNoteCustom)
                    {
                        fillColor = oneNoteCustomColors.FillColor;
                    }
                    else
                    {
                        fillColor = SharpLibrary.General.ColorUtil.GetOneNoteFillColor(tabsStyle, selectedTabIndex);
                    }
                    using (Brush fillBrush = new SolidBrush(fillColor))
                    {
                        g.FillRectangle(fillBrush, extraFillRect);
                    }
                }
                else
                {
                    DrawLineAdorment(g, SystemColors.ControlLightLight, dataRectangle.Left, dataRectangle.Bottom - 3, dataRectangle.Left + dataRectangle.Width - 1, dataRectangle.Bottom - 3);
                }
            }
            else if (tabsLocation == TabsLocation.Bottom)
            {
                // Bottom tabs reuse the top-margin computation, so the adornment line is drawn at
                // the data rectangle's top, just under the margin, next to the page above.
                dataRectangle = new Rectangle(tabsArea.Left, tabsArea.Top + TAB_AREA_TOP_MARGIN, tabsArea.Width, tabsArea.Height - TAB_AREA_TOP_MARGIN);
                if (this.IsSpecialBorder())
                {
                    // draw an additional top line in the tabs area so we can incorporate the line above the tabs in the tabs area for the sake of clarity
                    g.DrawLine(SystemPens.ControlDark, tabsArea.Left, tabsArea.Top, tabsArea.Left + tabsArea.Width - 1, tabsArea.Top);
                    // Here the two dark lines sit on the first two pixel rows of the tabs area,
                    // mirroring the light pair used for top tabs.
                    g.DrawLine(SystemPens.ControlDarkDark, tabsArea.Left, tabsArea.Top + 1, tabsArea.Left + tabsArea.Width - 1, tabsArea.Top + 1);

                    // compensate a pixel wrong presentation at the end of the line
                    SharpLibrary.General.DrawUtil.DrawPoint(g, SystemColors.ControlDarkDark, TabsArea.Width - 1, TabsArea.Top);
                }
                else if (IsOneNoteTabStyle() == true)
                {
                    // draw an additional top line like the border and make the whole line bold

                    // extra dark line first
                    Color lineColor = Color.Empty;
                    if (tabsStyle == TabsStyle.OneNoteCustom)
                    {
                        lineColor = oneNoteCustomColors.DarkColor;
                    }
                    else
                    {
                        lineColor = SharpLibrary.General.ColorUtil.GetOneNoteDarkColor(tabsStyle);
                    }
                    DrawLineAdorment(g, lineColor, dataRectangle.Left, dataRectangle.Top, dataRectangle.Left + dataRectangle.Width - 1, dataRectangle.Top);

                    // then fill the area between the tabs and the pages please
                    Rectangle extraFillRect = GetTabsToTabPagesArea(tabsArea);
                    Color fillColor = Color.Empty;
                    if (tabsStyle == TabsStyle.OneNoteCustom)
                    {
                        fillColor = oneNoteCustomColors.FillColor;
                    }
                    else
                    {
                        fillColor = SharpLibrary.General.ColorUtil.GetOneNoteFillColor(tabsStyle, selectedTabIndex);
                    }
                    using (Brush fillBrush = new SolidBrush(fillColor))
                    {
                        g.FillRectangle(fillBrush, extraFillRect);
                    }
                }
                else
                {
                    DrawLineAdorment(g, GetLineDarkDarkColor(), dataRectangle.Left, dataRectangle.Top, dataRectangle.Left + dataRectangle.Width - 1, dataRectangle.Top);
                }
            }
            else if (tabsLocation == TabsLocation.Left)
            {
                // For vertical strips the margin is removed horizontally, so TAB_AREA_TOP_MARGIN
                // shifts the left edge and shrinks the width.
                dataRectangle = new Rectangle(tabsArea.Left + TAB_AREA_TOP_MARGIN, tabsArea.Top, tabsArea.Width - TAB_AREA_TOP_MARGIN, tabsArea.Height);
                if (this.IsSpecialBorder())
                {
                    // draw an additional right line in the tabs area so we can incorporate the line to the right of the tabs in the tabs area for the sake of clarity
                    g.DrawLine(SystemPens.ControlLight, tabsArea.Right - 2, tabsArea.Top, tabsArea.Right - 2, tabsArea.Bottom - 1);
                    g.DrawLine(SystemPens.ControlLightLight, tabsArea.Right - 1, tabsArea.Top, tabsArea.Right - 1, tabsArea.Bottom - 1);

                    // compensate a pixel wrong presentation at the end of the line
                    if (drawingGlyphBackground == true)
                    {
                        SharpLibrary.General.DrawUtil.DrawPoint(g, SystemColors.ControlLight, tabsArea.Right - 1, tabsArea.Top);
                    }
                }
                else if (IsOneNoteTabStyle() == true)
                {
                    // draw an additional right line like the border and make the whole line bold

                    // extra dark line first
                    Color lineColor = Color.Empty;
                    if (tabsStyle == TabsStyle.OneNoteCustom)
                    {
                        lineColor = oneNoteCustomColors.DarkColor;
                    }
                    else
                    {
                        lineColor = SharpLibrary.General.ColorUtil.GetOneNoteDarkColor(tabsStyle);
                    }
                    DrawLineAdorment(g, lineColor, dataRectangle.Right - 3, dataRectangle.Top, dataRectangle.Right - 3, dataRectangle.Bottom - 1);

                    // then fill the area between the tabs and the pages please
                    Rectangle extraFillRect = GetTabsToTabPagesArea(tabsArea);
                    Color fillColor = Color.Empty;
                    if (tabsStyle == TabsStyle.OneNoteCustom)
                    {
                        fillColor = oneNoteCustomColors.FillColor;
                    }
                    else
                    {
                        fillColor = SharpLibrary.General.ColorUtil.GetOneNoteFillColor(tabsStyle, selectedTabIndex);
                    }
                    using (Brush fillBrush = new SolidBrush(fillColor))
                    {
                        g.FillRectangle(fillBrush, extraFillRect);
                    }
                }
                else
                {
                    DrawLineAdorment(g, SystemColors.ControlLightLight, dataRectangle.Right - 3, dataRectangle.Top, dataRectangle.Right - 3, dataRectangle.Bottom - 1);
                }
            }
            else if (tabsLocation == TabsLocation.Right)
            {
                dataRectangle = new Rectangle(tabsArea.Left + TAB_AREA_TOP_MARGIN, tabsArea.Top, tabsArea.Width - TAB_AREA_TOP_MARGIN, tabsArea.Height);
                if (this.IsSpecialBorder())
                {
                    // draw an additional left line in the tabs area so we can incorporate the line to the left of the tabs in the tabs area for the sake of clarity
                    g.DrawLine(SystemPens.ControlDark, tabsArea.Left, tabsArea.Top, tabsArea.Left, tabsArea.Bottom - 1);
                    g.DrawLine(SystemPens.ControlDarkDark, tabsArea.Left + 1, tabsArea.Top, tabsArea.Left + 1, tabsArea.Bottom - 1);

                    // compensate a pixel wrong presentation at the end of the line
                    if (drawingGlyphBackground == true)
                    {
                        SharpLibrary.General.DrawUtil.DrawPoint(g, SystemColors.ControlDarkDark, tabsArea.Left, tabsArea.Bottom - 1);
                    }
                }
                else if (IsOneNoteTabStyle() == true)
                {
                    // draw an additional left line like the border and make the whole line bold

                    // extra dark line first
                    Color lineColor = Color.Empty;
                    if (tabsStyle == TabsStyle.OneNoteCustom)
                    {
                        lineColor = oneNoteCustomColors.DarkColor;
                    }
                    else
                    {
                        lineColor = SharpLibrary.General.ColorUtil.GetOneNoteDarkColor(tabsStyle);
                    }
                    // The end of this line is measured from tabsArea instead of dataRectangle;
                    // both share the same Top and Height here, so the line runs the full strip
                    // height.
                    DrawLineAdorment(g, lineColor, dataRectangle.Left, dataRectangle.Top, dataRectangle.Left, tabsArea.Top + tabsArea.Height);

                    // then fill the area between the tabs and the pages please
                    Rectangle extraFillRect = GetTabsToTabPagesArea(tabsArea);
                    Color fillColor = Color.Empty;
                    if (tabsStyle == TabsStyle.OneNoteCustom)
                    {
                        fillColor = oneNoteCustomColors.FillColor;
                    }
                    else
                    {
                        fillColor = SharpLibrary.General.ColorUtil.GetOneNoteFillColor(tabsStyle, selectedTabIndex);
                    }
                    using (Brush fillBrush = new SolidBrush(fillColor))
                    {
                        g.FillRectangle(fillBrush, extraFillRect);
                    }
                }
                else
                {
                    // Right tabs without a special border draw the line 2 pixels in from the tabs
                    // area's left edge, not from the margin-adjusted data rectangle.
                    DrawLineAdorment(g, GetLineDarkDarkColor(), tabsArea.Left + 2, tabsArea.Top, tabsArea.Left + 2, tabsArea.Top + tabsArea.Height);
                }
            }
        }

        /// <summary>
        /// Returns true if we're drawing a multiline row first row tab please.
        /// </summary>
        private bool IsMultiLineFirstRow()
        {
            if (tabsFitting == TabsFitting.MultiLine)
            {
                // Only Standard, XPTheme, CustomImages and the OneNote styles count as multi-row
                // here; other styles never report a first or last row.
                if (tabsStyle == TabsStyle.Standard || tabsStyle == TabsStyle.XPTheme || tabsStyle == TabsStyle.CustomImages || IsOneNoteTabStyle() == true)
                {
                    // drawingRowIndex must be set by the row-drawing loop before this is called.
                    // The test reads multilineRows with no null check, unlike
                    // IsStandardTabsMultilineCase.
                    if (multilineRows.Count > 1 && drawingRowIndex == 0)
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Returns true if we're drawing a multiline row last row tab please.
        /// </summary>
        private bool IsMultiLineLastRow()
        {
            if (tabsFitting == TabsFitting.MultiLine)
            {
                if (tabsStyle == TabsStyle.Standard || tabsStyle == TabsStyle.XPTheme || tabsStyle == TabsStyle.CustomImages || IsOneNoteTabStyle() == true)
                {
                    if (multilineRows.Count > 1 && drawingRowIndex == multilineRows.Count - 1)
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Returns true if we're drawing a tabs standard multiline scenario.
        /// </summary>
        private bool IsStandardTabsMultilineCase()
        {
            // assume a negative result
            if (tabsFitting == TabsFitting.MultiLine)
            {
                if (tabsStyle == TabsStyle.Standard || tabsStyle == TabsStyle.XPTheme || tabsStyle == TabsStyle.CustomImages || IsOneNoteTabStyle() == true)
                {
                    if (multilineRows != null)
                    {
                        // A single row counts as non-multiline, so callers treat one row just like
                        // single-line fitting.
                        return (multilineRows.Count > 1);
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Draws a flat tabs background.
        /// </summary>
        /// <param name="g">The graphics object to draw with.</param>
        /// <param name="tabsArea">The tabs area.</param>
        private void DrawFlatTabsBackground(Graphics g, Rectangle tabsArea)
        {
            Color col = GetTabAreaBackColor();
            using (Brush brush = new SolidBrush(col))
            {
                g.FillRectangle(brush, tabsArea);
            }
        }

        /// <summary>
        /// Draws a line adornment.
        /// </summary>
        /// <param name="g">The graphics object to draw with.</param>
        /// <param name="lineColor">The line color.</param>
        /// <param name="x1">First point x value.</param>
        /// <param name="y1">First point y value.</param>
        /// <param name="x2">Second point x value.</param>
        /// <param name="y2">Second point y value.</param>
        private void DrawLineAdorment(Graphics g, Color lineColor, int x1, int y1, int x2, int y2)
        {
            using (Pen linePen = new Pen(lineColor))
            {
                g.DrawLine(linePen, x1, y1, x2, y2);
            }
        }

        /// <summary>
        /// Draws the tabs area border.
        /// </summary>
        /// <param name="g">The graphics object to draw with.</param>
        private void DrawBorder(Graphics g)
        {
            // draw the border around the tab control, only when enough area for the border
            if (ClientRectangle.Height < TabsAreaHeight + BorderHeight * 2)
            {
                return;
            }
            Rectangle pageAreaRect = PageArea;
            // The XP theme color is used only when the style is XPTheme and themes are actually
            // enabled; otherwise the BorderStyleEx branches below apply.
            if (tabsStyle == TabsStyle.XPTheme && SharpLibrary.Win32.WindowsAPI.IsWindowsXPThemeEnabled())
            {
                // draw a special "fixed" border which is not affected by themes
                using (Pen borderPen = new Pen(xpThemeBorderColor))
                {
                    // Width and height are reduced by 1 because DrawRectangle with a 1-pixel pen
                    // covers one pixel past those dimensions.
                    g.DrawRectangle(borderPen, pageAreaRect.Left, pageAreaRect.Top, pageAreaRect.Width - 1, pageAreaRect.Height - 1);
                }
            }
            else if (this.BorderStyleEx == BorderStyleEx.FixedSingle)
            {
                // An unset border color falls back to the thin default rectangle and returns
                // early, so no Pen is created.
                if (fixedSingleBorderColor == Color.Empty)
                {
                    // default black border drawn "always thin", you can't get the same result with the Pen class when you specify the regular black color so this is why we're doing this
                    SharpLibrary.General.DrawUtil.DrawFixedSingleRectangle(g, pageAreaRect);
                    return;
                }
                using (Pen borderPen = new Pen(FixedSingleBorderColor))
                {
                    g.DrawRectangle(borderPen, pageAreaRect.Left, pageAreaRect.Top, pageAreaRect.Width - 1, pageAreaRect.Height - 1);
                }
            }
            else if (this.BorderStyleEx == BorderStyleEx.Fixed3D)
            {
                // draw the 3D border around the group
                SharpLibrary.General.DrawUtil.DrawFixed3DRectangle(g, pageAreaRect);
            }
            else if (this.BorderStyleEx == BorderStyleEx.StaticEdge)
            {
                // draw the static edge border around the group
                SharpLibrary.General.DrawUtil.DrawStaticEdgeRectangle(g, pageAreaRect);
            }
            else if (this.BorderStyleEx == BorderStyleEx.ModalFrame)
            {
                // draw the modal frame border around the group
                SharpLibrary.General.DrawUtil.DrawModalFrameRectangle(g, pageAreaRect);
            }
            else if (this.BorderStyleEx == BorderStyleEx.ThickFrame)
            {
                // draw the thick frame border around the group
                SharpLibrary.General.DrawUtil.DrawThickFrameRectangle(g, pageAreaRect);
            }
            else if (this.BorderStyleEx == BorderStyleEx.RaisedFrame)
            {
                // draw the raised frame border around the group
                SharpLibrary.General.DrawUtil.DrawRaisedFrameRectangle(g, pageAreaRect);
            }
        }

        /// <summary>
        /// Draws the glyphs in a double buffering manner, in order to avoid flickering.
        /// </summary>
        private void DrawDoubleBufferedGlyphs()
        {
            // Glyphs exist only in the ShowArrows and FixedWidth fitting modes; in other modes
            // nothing is drawn.
            if (tabsFitting == TabsFitting.ShowArrows || tabsFitting == TabsFitting.FixedWidth)
            {
                // the off screen buffer for drawing the tabs
                if (ClientRectangle.Width <= 0 || ClientRectangle.Height <= 0)
                {
                    return;
                }
                // The full client area is rendered off screen, and only the glyph area is copied
                // to the window, so a single blit replaces the glyph region and avoids flicker.
                using (Bitmap bitmap = new Bitmap(ClientRectangle.Width, ClientRectangle.Height))
                {
                    using (Graphics bitmapGraphics = Graphics.FromImage(bitmap))
                    {
                        // create the tabs off screen
                        this.DrawGlyphs(bitmapGraphics);

                        // get the glyphs area
                        Rectangle glyphsArea = this.GetGlyphsArea();
                        // With a special border, the 2-pixel side line of the tabs area is kept
                        // out of the copied region, so the border drawn earlier is not
                        // overwritten.
                        if (tabsLocation == TabsLocation.Left && IsSpecialBorder())
                        {
                            glyphsArea = new Rectangle(glyphsArea.Left, glyphsArea.Top, glyphsArea.Width - 2, glyphsArea.Height);
                        }
                        else if (tabsLocation == TabsLocation.Right && IsSpecialBorder())
                        {
                            glyphsArea = new Rectangle(glyphsArea.Left + 2, glyphsArea.Top, glyphsArea.Width - 2, glyphsArea.Height);
                        }

                        // draw the bitmap on top of it
                        Graphics formGraphics = Graphics.FromHwnd(this.Handle);
                        formGraphics.DrawImage(bitmap, glyphsArea, glyphsArea, GraphicsUnit.Pixel);

                        // dispose the factory
                        bitmapGraphics.Dispose();
                        formGraphics.Dispose();
                    }
                }
            }
        }

        /// <summary>
        /// Draws the tabs in a double buffering manner, in order to avoid flickering.
        /// </summary>
        private void DrawDoubleBufferedTabs()
        {
            // the off screen buffer for drawing the tabs
            if (ClientRectangle.Width <= 0 || ClientRectangle.Height <= 0)
            {
                return;
            }
            // The whole client area is rendered off screen, and only TabsArea is copied to the
            // window in one step to avoid flicker.
            using (Bitmap bitmap = new Bitmap(ClientRectangle.Width, ClientRectangle.Height))
            {
                using (Graphics bitmapGraphics = Graphics.FromImage(bitmap))
                {
                    // create the tabs off screen
                    this.DrawTabs(bitmapGraphics);

                    // get the tabs area and draw the bitmap on it
                    Graphics formGraphics = Graphics.FromHwnd(this.Handle);
                    Rectangle tabsArea = this.TabsArea;
                    formGraphics.DrawImage(bitmap, tabsArea, tabsArea, GraphicsUnit.Pixel);

                    // dispose the factory
                    formGraphics.Dispose();
                    // dispose the factory
                    bitmapGraphics.Dispose();
                }
            }
        }
        #endregion
    }
    #endregion
}
