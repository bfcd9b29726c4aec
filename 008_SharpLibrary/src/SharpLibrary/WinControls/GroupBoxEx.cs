/*
 * Group box that paints all of its own frame and caption: OnPaint runs DrawBackground, DrawBorder
 * and DrawText in that order. DrawBorder measures the caption once and caches the ABC widths,
 * height and string size, and DrawText reuses that cache, so the border must be drawn before the
 * text. Bounds, Text and Font changes clear the measurement cache, and a system color change makes
 * the next paint query the OS theme again. The TextAlign, VisualStyle and Office2003LineColor
 * setters raise PropertyChange and repaint only when the value actually changes.
 */
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using Microsoft.Win32;
using System;
using SharpLibrary.Win32;
using SharpLibrary.General;
using SharpLibrary.CommandBars;

namespace SharpLibrary.WinControls
{
  /// <summary>Implements a standard Windows group box applying some additional features.</summary>
  public class GroupBoxEx : GroupBox
  {
    /// <summary>
    /// Length of the top-line stub left of the caption in Left alignment, plus the gaps kept before
    /// and after the caption where the top line is broken.
    /// </summary>
    const int TOP_LINE_TIP_WIDTH = 9;
    const int LEFT_TEXT_GAP		 	= 2;
    const int RIGHT_TEXT_GAP	 	= 6;

    /// <summary>
    /// Backing delegate for PropertyChange, built by the explicit add and remove accessors through
    /// Delegate.Combine and Delegate.Remove.
    /// </summary>
    private event GroupBoxExPropertyChangedEventHandler propertyChange;
    /// <summary>Called when a property for this group box changes. (ie visual styles)</summary>
    [Category("GroupBoxEx Events"),Description("Raised when a property on the GroupBoxEx control changes")]
    public event GroupBoxExPropertyChangedEventHandler PropertyChange
    {
      add		 { propertyChange = (GroupBoxExPropertyChangedEventHandler)System.Delegate.Combine(propertyChange, value); }
      remove { propertyChange = (GroupBoxExPropertyChangedEventHandler)System.Delegate.Remove(propertyChange, value); }
    }

    #region Class Data Members
    /// <summary>
    /// Empty means no explicit Office 2003 color was set, so the getter falls back to
    /// defaultLineColor, which is computed lazily and cleared on every bounds change.
    /// </summary>
    Color				office2003LineColor = Color.Empty;
    VisualStyle visualStyle;
    GroupBoxTextAlign textAlign;
    Size				textSize					= Size.Empty;
    bool				needsToGetStyle		= true;
    ABC					abc;
    Color				defaultLineColor = Color.Empty;
    Bitmap			cachedBackground;
    bool				isClassicStyle;
    /// <summary>
    /// The caption measurements abc, textSize, ts and height are filled in DrawBorder and are valid
    /// only while hasCachedTextSize is true.
    /// </summary>
    SizeF				ts = SizeF.Empty;
    bool				hasCachedTextSize;
    int					height;
    #endregion
    #region Constructor/Dispose
    /// <summary>Initializes the GroupBoxEx.</summary>
    public GroupBoxEx()
    {
      // With UserPaint and AllPaintingInWmPaint, OnPaint does all of the drawing, and double
      // buffering draws the several line passes offscreen before they reach the screen.
      SetStyle(
        ControlStyles.UserPaint |
        ControlStyles.AllPaintingInWmPaint |
        ControlStyles.OptimizedDoubleBuffer,
        true);
    }
    /// <summary>Disposes the resources used by the control.</summary>
    /// <param name="disposing">true to release both managed and unmanaged resources; false to release only unmanaged resources. </param>
    protected override void Dispose(bool disposing)
    {
      if(disposing && cachedBackground != null)
      {
        cachedBackground.Dispose();
      }
      base.Dispose (disposing);
    }
		#endregion
		#region SetBoundsCore
		/// <summary>
		/// A resize clears the text cache and the cached default line color, so the next paint
		/// measures the text again and asks ColorUtil for the color again.
		/// </summary>
		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
		{
			base.SetBoundsCore (x, y, width, height, specified);
			hasCachedTextSize		= false;
			defaultLineColor		= Color.Empty;
		}
		protected override void OnTextChanged(EventArgs e)
		{
			hasCachedTextSize = false;
			base.OnTextChanged(e);
		}
		protected override void OnFontChanged(EventArgs e)
		{
			hasCachedTextSize = false;
			base.OnFontChanged(e);
		}
		#endregion
    #region OnSystemColorsChanged
    /// <summary>Fires when system colors change.</summary>
    /// <param name="e">EventArgs</param>
    /// <remarks>If the OS switched visual styles this method gets called.</remarks>
    protected override void OnSystemColorsChanged(EventArgs e)
    {
      base.OnSystemColorsChanged (e);
      // Forces DrawBorder to call UxTheme again on the next paint, because the OS may have
      // switched between classic and themed styles.
      needsToGetStyle = true;
    }
		#endregion
		#region OnPaint
		/// <summary>Paint the control.</summary>
    /// <param name="pe">PaintEventArgs</param>
    protected override void OnPaint(PaintEventArgs pe)
    {
      Graphics g = pe.Graphics;

      // Order matters: DrawBorder fills abc and textSize, which DrawText reads to position the
      // caption.
      DrawBackground(g);
      DrawBorder(g);
      DrawText(g);
    }
		#endregion
		#region OnPropertyChanged
    /// <summary>Calls special GroupBoxEx specific events.</summary>
    /// <param name="property">GroupBoxExPropery</param>
    protected virtual void OnPropertyChanged(GroupBoxExPropery property)
    {
      // Subscribers are notified first, and then the control is invalidated so that every property
      // change is repainted.
      if(propertyChange != null)
      {
        propertyChange(this, property);
      }
      Invalidate();
    }
		#endregion
    #region Office2003LineColor
    /// <summary>Gets or sets the color used to draw the GroupBox when using the Office 2003 style.</summary>
    [Category("GroupBoxEx Properties"),Description("The color to draw the GroupBoxEx control rounded box when using the Office 2003 visual style"),Localizable(true)]
    public Color Office2003LineColor
    {
      get
		  {
		    // An unset color resolves to the Office 2003 button border color, which is computed
		    // only once between bounds changes.
		    if(office2003LineColor == Color.Empty)
		    {
		      if(defaultLineColor == Color.Empty)
		      {
		        defaultLineColor = ColorUtil.GetOffice2003ButtonBorderColor();
		      }
		      return defaultLineColor;
		    }
		    else
		    {
		      return office2003LineColor;
		    }
		  }
      set
      {
        // Setting the same color again raises no event and causes no repaint.
        if(office2003LineColor != value)
        {
          office2003LineColor = value;
          OnPropertyChanged(GroupBoxExPropery.Office2003LineColor);
        }
      }
    }
    /// <summary>
    /// The designer serializes the color only when one was set explicitly; Reset stores Empty, so
    /// the getter goes back to the default.
    /// </summary>
    private bool ShouldSerializeOffice2003LineColor()
    {
      return office2003LineColor != Color.Empty;
    }
    private void ResetOffice2003LineColor()
    {
      Office2003LineColor = Color.Empty;
    }
    #endregion
		#region FlatStyle (browsable = false)
    /// <summary>Gets or sets a value indicating whether the control should draw itself normally or as a flat control, with depth when the mouse passes over it.</summary>
    [Category("CheckBoxEx Properties"),Localizable(true),Browsable(false),DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),DefaultValue(typeof(FlatStyle),"Standard")]
    public new FlatStyle FlatStyle
    {
      get {return base.FlatStyle;}
      // Only FlatStyle.Standard is accepted; any other value is silently ignored, so the base
      // style never changes away from Standard.
      set {if(value == FlatStyle.Standard){base.FlatStyle = value;}}
    }
		#endregion
    #region TextAlign
    /// <summary>Gets or sets a value indicating how the text of the GroupBoxEx control should be aligned.</summary>
    [Category("GroupBoxEx Properties"),Description("The GroupBoxTextAlign value used to align the GroupBoxEx control text"),DefaultValue(typeof(GroupBoxTextAlign),"Left"),Localizable(true)]
    public GroupBoxTextAlign TextAlign
    {
      get {return textAlign;}
      set
      {
        if(textAlign != value)
        {
          textAlign = value;
          OnPropertyChanged(GroupBoxExPropery.TextAlign);
        }
      }
    }
		#endregion
		#region VisualStyle
		/// <summary>The VisualStyle used to draw the button</summary>
		[Category("GroupBoxEx Properties"),Description("The VisualStyle used to draw the button"),DefaultValue(typeof(VisualStyle),"Standard"),Localizable(true)]
		public VisualStyle VisualStyle
		{
			get {return visualStyle;}
			set
			{
				if(visualStyle != value)
				{
					visualStyle = value;
					OnPropertyChanged(GroupBoxExPropery.VisualStyle);
				}
			}
		}
		#endregion
		#region DrawBackground
		private void DrawBackground(Graphics g)
		{
			// The parent's background is copied only for a transparent BackColor with a parent
			// that is not a ToolBarEx, and only when the parent chain checked below is an
			// XP-themed TabControlEx.
			if(BackColor == Color.Transparent && Parent != null  && !(Parent is ToolBarEx))
			{
				bool paintTransparent = ShouldPaintTransparentBackground(Parent);
        if (paintTransparent)
        {
          DrawUtil.DrawParentBackground(g, Parent, this);
        }
      }
    }
		#endregion
		#region DrawBorder
		private void DrawBorder(Graphics g)
		{
			Rectangle	rect = ClientRectangle;
			// Corner arc size passed to the rounded path used by the non-classic styles.
			int borderArcWidth	= 8;
			int borderArcHeight = 8;

			#region Cache the size of the text and get other stuff needed to draw the group box
			// The text extents are measured only once until SetBoundsCore, or a Text or Font
			// change, clears the flag.
			if(!hasCachedTextSize)
			{
				// The ABC extent gives the caption height and its glyph widths; the width is
				// |A|+B+|C|, for example A=-1, B=50 and C=2 give 53. MeasureString supplies ts,
				// whose width is used below as cx.
				abc		= new ABC();
				TextUtil.GetTextABCExtent(Font, Text, out height , ref abc);
				textSize	= new Size(Math.Abs(abc.abcA) + abc.abcB + Math.Abs(abc.abcC) , height);
				ts = g.MeasureString(Text, Font);
				hasCachedTextSize = true;
			}
			#endregion
			int	cx = (int)ts.Width;

			// The top edge runs through the vertical middle of the caption, so a height of 13
			// gives 5; with empty text it is 0 and the line sits at the very top.
			int		textHeight = height/2 - 1;
			if(cx == 0)
			{
				textHeight=0;
			}
			int xBeg					= 0;
			int	xEnd					= 0;
			// Standard always draws the etched classic frame; XPTheme switches to it only when the
			// OS uses the classic style.
			bool	drawClassic			= (visualStyle == VisualStyle.Standard);
			Color darkShadow			= SystemColors.ControlDark;
			Color lightHilite			= SystemColors.ControlLightLight;

			// A custom opaque BackColor gets its own dark and light shades, so the etched lines
			// still show against it.
			if(BackColor != SystemColors.Control && BackColor != Color.Transparent)
			{
				darkShadow	    = ControlPaint.Dark (BackColor);
				lightHilite			= ControlPaint.LightLight(BackColor);
			}
			// The theme is queried once after construction or a system color change;
			// isClassicStyle becomes true only if the style was XPTheme when that query ran, and
			// later paints reuse that cached answer.
			if(needsToGetStyle)
			{
				isClassicStyle = false;
				needsToGetStyle	= false;
				if(UxTheme.IsClassicVisualStyle() && visualStyle == VisualStyle.XPTheme)
				{
					drawClassic = true;
					isClassicStyle = true;
				}
			}
			else
			{
				if(visualStyle == VisualStyle.XPTheme)
				{
					drawClassic	 = isClassicStyle;
				}
			}
			if(drawClassic)
			{
				// The left edge is a dark line with a light line one pixel inside it, which gives
				// the etched look; the right and bottom edges below repeat this.
				using(Pen pen = new Pen(darkShadow))
				{
					g.DrawLine(pen, new Point(rect.Left, rect.Top + textHeight),
						new Point(rect.Left, rect.Bottom -2));
				}
				using(Pen pen = new Pen(lightHilite))
				{
					g.DrawLine(pen, new Point(rect.Left + 1, rect.Top + textHeight + 1),
						new Point(rect.Left+1 , rect.Bottom -3));
				}
			}
		

			// xBeg and xEnd bound the gap in the top line where the caption sits; for cx=40 the
			// gap runs from Left+8 to Left+54.
			if(textAlign == GroupBoxTextAlign.Left)
			{
				xBeg	= rect.Left + TOP_LINE_TIP_WIDTH - 1;
				xEnd	= rect.Left + TOP_LINE_TIP_WIDTH - 1 + cx + RIGHT_TEXT_GAP;
				if(cx == 0)
				{
					// With no caption the gap closes, so the top line is drawn unbroken.
					xEnd = xBeg;
				}

				if(drawClassic)
				{
					using(Pen pen = new Pen(darkShadow))
					{
						g.DrawLine(pen, new Point(rect.Left, rect.Top + textHeight),
							new Point(xBeg, rect.Top + textHeight));
					}
					using(Pen pen = new Pen(lightHilite))
					{
						g.DrawLine(pen, new Point(rect.Left + 1, rect.Top + textHeight + 1),
							new Point(xBeg, rect.Top + textHeight + 1));
					}
					using(Pen pen = new Pen(darkShadow))
					{
						g.DrawLine(pen, new Point(xEnd, rect.Top + textHeight),
							new Point(rect.Right - 3, rect.Top + textHeight));
					}
					using(Pen pen = new Pen(lightHilite))
					{
						g.DrawLine(pen, new Point(xEnd, rect.Top + textHeight + 1),
							new Point(rect.Right - 3, rect.Top + textHeight + 1));
					}
				}
			}
			else if(textAlign == GroupBoxTextAlign.Center)
			{
				// The gap is centered on caption plus both gaps: width 200 and cx 40 give
				// xBeg=(200-48)/2=76, xEnd=76+48-1=123, and then xBeg=78.
				xBeg = rect.Left + ((rect.Width) - (cx + LEFT_TEXT_GAP + RIGHT_TEXT_GAP))/2;
				xEnd = xBeg + cx + LEFT_TEXT_GAP + RIGHT_TEXT_GAP - 1;
				xBeg+= LEFT_TEXT_GAP;
				if(cx == 0)
				{
					xEnd = xBeg;
				}
				if(drawClassic)
				{
					using(Pen pen = new Pen(darkShadow))
					{
						g.DrawLine(pen, new Point(rect.Left, rect.Top + textHeight),
							new Point(xBeg, rect.Top + textHeight));
					}
					using(Pen pen = new Pen(lightHilite))
					{
						g.DrawLine(pen, new Point(rect.Left + 1, rect.Top + textHeight + 1),
							new Point(xBeg, rect.Top + textHeight + 1));
					}
					using(Pen pen = new Pen(darkShadow))
					{
						g.DrawLine(pen, new Point(xEnd, rect.Top + textHeight),
							new Point(rect.Right - 3, rect.Top + textHeight));
					}
					using(Pen pen = new Pen(lightHilite))
					{
						g.DrawLine(pen, new Point(xEnd, rect.Top + textHeight + 1),
							new Point(rect.Right - 3, rect.Top + textHeight + 1));
					}
				}
			}
			else if(textAlign == GroupBoxTextAlign.Right)
			{
				// Width 200 and cx 40 give xBeg=200-57=143 and xEnd=200-12=188; note that xEnd
				// does not depend on cx.
				xBeg	= rect.Right - (cx + LEFT_TEXT_GAP + RIGHT_TEXT_GAP + TOP_LINE_TIP_WIDTH);
				xEnd	= rect.Right - RIGHT_TEXT_GAP - RIGHT_TEXT_GAP;
				if(cx == 0)
				{
					xEnd = xBeg;
				}
				if(drawClassic)
				{
					using(Pen pen = new Pen(darkShadow))
					{
						g.DrawLine(pen, new Point(rect.Left, rect.Top + textHeight),
							new Point(xBeg, rect.Top + textHeight));
					}
					using(Pen pen = new Pen(lightHilite))
					{
						g.DrawLine(pen, new Point(rect.Left + 1, rect.Top + textHeight + 1),
							new Point(xBeg, rect.Top + textHeight + 1));
					}
					using(Pen pen = new Pen(darkShadow))
					{
						g.DrawLine(pen, new Point(xEnd, rect.Top + textHeight),
							new Point(rect.Right - 3, rect.Top + textHeight));
					}
					using(Pen pen = new Pen(lightHilite))
					{
						g.DrawLine(pen, new Point(xEnd, rect.Top + textHeight + 1),
							new Point(rect.Right - 3, rect.Top + textHeight + 1));
					}
				}
			}
			// Right and bottom edges of the etched frame; together with the left edge drawn
			// earlier they close the box.
			if(drawClassic)
			{
				using(Pen pen = new Pen(darkShadow))
				{
					g.DrawLine(pen, new Point(rect.Right - 2, rect.Top + textHeight),
						new Point(rect.Right - 2, rect.Bottom - 2));
				}
				using(Pen pen = new Pen(lightHilite))
				{
					g.DrawLine(pen, new Point(rect.Right - 1, rect.Top + textHeight),
						new Point(rect.Right - 1, rect.Bottom - 1));
				}
				using(Pen pen = new Pen(darkShadow))
				{
					g.DrawLine(pen, new Point(rect.Left, rect.Bottom - 2),
						new Point(rect.Right - 2, rect.Bottom - 2));
				}
				using(Pen pen = new Pen(lightHilite))
				{
					g.DrawLine(pen, new Point(rect.Left, rect.Bottom - 1),
						new Point(rect.Right - 1, rect.Bottom - 1));
				}
			}
			else
			{
				// The non-classic styles draw one rounded path in InactiveBorder, or in
				// Office2003LineColor for the Office 2003 style.
				Color lineColor = SystemColors.InactiveBorder;
				if(visualStyle == VisualStyle.Office2003)
				{
					lineColor	=  Office2003LineColor;
				}
				#region Create the path for the rounded box and then draw it.
				// The box top is moved down by textHeight so the rounded edge passes through the
				// middle of the caption, and the path leaves it open between xBeg and xEnd.
				rect				= new Rectangle(rect.Left, rect.Top + textHeight, rect.Width, rect.Height - textHeight);

				GraphicsPath	path = DrawUtil.GetGroupBoxRoundedPath(rect ,xBeg , xEnd  , new Size(borderArcWidth,borderArcHeight));
				using(Pen pen = new Pen(lineColor))
				{
					g.DrawPath(pen, path);
				}

				#endregion


			}

		}
		#endregion
		#region DrawText
		private void DrawText(Graphics g)
		{
			// With no caption, nothing is drawn and the border line stays unbroken.
			if(Text == null || Text == string.Empty)
			{
				return;
			}

			Rectangle rect				= ClientRectangle;
      
			Color		textColor			= ForeColor;

      if(!Enabled)
      {
        textColor   = SystemColors.GrayText;
      }
			// XPTheme replaces both ForeColor and the disabled gray with the theme's group box
			// text color.
			if(visualStyle == VisualStyle.XPTheme)
			{
				textColor				=  ColorUtil.GetGroupBoxTextColor();
			}
			Rectangle textRect = Rectangle.Empty;
			// The string is measured again on every paint with one extra pixel, while the x offset
			// and the height come from the cache that DrawBorder filled.
			SizeF	measuredSize	=	g.MeasureString(Text, Font);
			int tW					 =	(int)measuredSize.Width + 1;

			if(textAlign == GroupBoxTextAlign.Left)
			{
				// x is Left+9+|A|, which puts the caption just past the start of the gap at
				// Left+8.
				textRect = new Rectangle(rect.Left + TOP_LINE_TIP_WIDTH + Math.Abs(abc.abcA), rect.Top,
					tW, textSize.Height + 4);
			}
			else if(textAlign == GroupBoxTextAlign.Center)
			{
				// Repeats the border's centering with 2 and 6 as the left and right gaps, but uses
				// tW instead of cx, plus the A overhang and one pixel.
				int	start = rect.Left + ((rect.Width) - (tW + 2 + 6))/2;
				textRect = new Rectangle(start + 2 + Math.Abs(abc.abcA) + 1, rect.Top,
					tW, textSize.Height + 4);
			}
			else if(textAlign == GroupBoxTextAlign.Right)
			{
				// Right alignment mirrors the border's xBeg formula, using tW in place of cx.
				int start = rect.Right - (tW + 2 + 6 + TOP_LINE_TIP_WIDTH);
				textRect = new Rectangle(start + Math.Abs(abc.abcA) + 1, rect.Top,
					tW, textSize.Height + 4);
			}

			StringFormat	m = new StringFormat();
      // NoWrap keeps the caption on one line inside textRect, which is as tall as the measured
      // height plus 4.
      m.FormatFlags = StringFormatFlags.NoWrap;
			using(Brush brush = new SolidBrush(textColor))
			{
				g.DrawString(Text, Font, brush, textRect, m);
			}

		}
		#endregion
		#region ShouldPaintTransparentBackground
		/// <summary>
		/// Starts from the control's own Parent, skips one TabPageEx level if there is one, and
		/// reports true only when the control found there is a TabControlEx using the XPTheme tab
		/// style.
		/// </summary>
		private bool ShouldPaintTransparentBackground(Control parent)
		{
			Control	topParent		= Parent;
			if(topParent != null && topParent is TabPageEx)
			{
				topParent			= topParent.Parent;
			}
			if(topParent != null)
			{
				TabControlEx	tabControl		= topParent as TabControlEx;
				if(tabControl != null && tabControl.TabsStyle == TabsStyle.XPTheme)
				{
					return true;
				}
			}
			return false;
		}
		#endregion
	}
}
