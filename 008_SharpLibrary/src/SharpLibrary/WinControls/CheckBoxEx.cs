using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.ComponentModel;
using SharpLibrary;
using SharpLibrary.General;
using SharpLibrary.CommandBars;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls 
{
    // CheckBoxEx
    public class CheckBoxEx : System.Windows.Forms.CheckBox
    {
        #region EVENT HANDLING

        [Category("CheckBoxEx Events")]
        [Description("Raised when a CheckBoxExProperty changes")]
        public event CheckBoxExPropertyChangeEventHandler PropertyChange;

        /// <summary>OnPropertyChanged Event Handler</summary>
        protected virtual void OnPropertyChanged(CheckBoxExProperty property)
        {
            // Subscribers run before Invalidate, so a handler that changes another property in
            // response causes one more repaint and no lost update.
            if(PropertyChange != null)
                PropertyChange(this,property);

            // Every property change repaints, because all colours, image lists and the visual
            // style are read only at paint time.
            Invalidate();
        }
        #endregion

        
        #region INSTANCE VARIABLES

        // default checkmark size to mantain backwards compatibility. bigger sized checkmarks can be loaded
        // by settings the image lists and supplying images of the appropriate size for each state
        private const int DEFAULT_CHECK_MARK_SIZE = 13;
        /// <summary>
        /// Reset to 13 on every GetCheckMarkRectangle call and widened only when CheckImageList
        /// holds images, so the field holds no state between paints.
        /// </summary>
        private int checkMarkSize = DEFAULT_CHECK_MARK_SIZE;

		/// <summary>
		/// Color.Empty means "follow the system colour": the public getters substitute a
		/// SystemColors value and ShouldSerialize skips the property while it is Empty.
		/// </summary>
		private Color normalColor = Color.Empty;
		private Color hotColor = Color.Empty;
		private Color disableColor = Color.Empty;

        // remember the previously set colors in order to detect changes in colors only so that color filtering
        // of images is not done unnecessarily
		private Color oldNormalColor = Color.Empty;
		/// <summary>
		/// These start Empty while NormalColor, HotColor and DisableColor never return Empty, so
		/// the first FilterImages call always rebuilds all three sets even with force false.
		/// </summary>
		private Color oldHotColor = Color.Empty;
		private Color oldDisableColor = Color.Empty;

		/// <summary>
		/// The three default bitmaps are the unfiltered sources. FilterImages always recolours from
		/// these and never from an earlier result, so repeated colour changes do not compound.
		/// </summary>
		private Bitmap defaultCheckMarkChecked = null;
		private Bitmap defaultCheckMarkUnchecked = null;
		private Bitmap defaultCheckMarkIndeterminate = null;
		/// <summary>
		/// Each state set is recoloured from the defaults: black becomes that state's colour and
		/// white becomes SystemColors.Window.
		/// </summary>
		private Bitmap checkMarkNormalChecked = null;
		private Bitmap checkMarkNormalUnchecked = null;
		private Bitmap checkMarkNormalIndeterminate = null;
		private Bitmap checkMarkHotChecked = null;
		private Bitmap checkMarkHotUnchecked = null;
		private Bitmap checkMarkHotIndeterminate = null;
		private Bitmap checkMarkDisableChecked = null;
		private Bitmap checkMarkDisableUnchecked = null;
		private Bitmap checkMarkDisableIndeterminate = null;

        // stores the current draw state, set to hot by mouse hover or focus
        private DrawState drawState = DrawState.Normal;

        // additional imagelists storing custom checkmark images
        private ImageListEx checkImageList = null;
        private ImageListEx uncheckImageList = null;
        private ImageListEx indeterminateImageList = null;

		/// <summary>
		/// Opened lazily on the first XP-themed paint, closed on WM_THEMECHANGED so the next paint
		/// reopens it for the new theme, and closed in the finalizer.
		/// </summary>
		private IntPtr hTheme = IntPtr.Zero;

        /// <summary>
        /// Standard and XPTheme select their own painters; every other value falls through to the
        /// office 2003 painter.
        /// </summary>
        private VisualStyle visualStyle = VisualStyle.Standard;

        /// <summary>
        /// One bitmap sliced into 13x13 cells. DrawOffice2003CheckBox uses index 0 for checked, 1
        /// for indeterminate and 2 for checked while disabled.
        /// </summary>
        private ImageListEx office2003ImageList = null;

        #endregion


        #region CONSTRUCTORS AND DESTRUCTOR

        /// <summary>Constructor</summary>
        public CheckBoxEx() 
        {
			// Type.GetType with a plain name resolves the type only from the calling assembly or
			// mscorlib, so this class and its resources must stay in the same assembly.
			Bitmap bitmap = ResourceUtil.LoadBitmapResource(Type.GetType("SharpLibrary.WinControls.CheckBoxEx"),"SharpLibrary.Resources.Controls","CheckMarkGlyphs");

			office2003ImageList = new ImageListEx();
			office2003ImageList.Image = bitmap;
			office2003ImageList.ImageSize = new Size(DEFAULT_CHECK_MARK_SIZE,DEFAULT_CHECK_MARK_SIZE);

			// UserPaint makes OnPaint responsible for the whole look. SupportsTransparentBackColor
			// is what allows BackColor to be Color.Transparent, which DrawCheckBoxBackground tests
			// for.
			SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);

			// allow check acquirision via mouse click by setting flasstyle to anything other than standard
            FlatStyle = System.Windows.Forms.FlatStyle.Flat;

			// These must be loaded before FilterImages below, since it recolours these bitmaps.
			this.defaultCheckMarkChecked = ResourceUtil.LoadBitmapResource(Type.GetType("SharpLibrary.WinControls.CheckBoxEx"),"SharpLibrary.Resources.Controls","CheckMarkChecked");
			this.defaultCheckMarkUnchecked = ResourceUtil.LoadBitmapResource(Type.GetType("SharpLibrary.WinControls.CheckBoxEx"),"SharpLibrary.Resources.Controls","CheckMarkUnchecked");
			this.defaultCheckMarkIndeterminate = ResourceUtil.LoadBitmapResource(Type.GetType("SharpLibrary.WinControls.CheckBoxEx"),"SharpLibrary.Resources.Controls","CheckMarkUndeterminate");

			// force is false, but the old colours are still Empty, so every set is built here
			// anyway.
			FilterImages(false);
		}	

        // destructor - makes sure theme handle is released
		~CheckBoxEx()
		{
			// Runs on the finalizer thread. The theme handle is the only native resource this
			// class holds itself.
			if(hTheme != IntPtr.Zero)
				UxTheme.CloseThemeData(hTheme);
		}
        #endregion


        #region OVERRIDDEN METHODS

        // filters images when system colors change in order to obtain images containing systemcolor determined colors
		protected override void OnSystemColorsChanged(EventArgs e)
		{
			// With force true, the images are recoloured even when the effective colours compare
			// equal, because white is mapped to SystemColors.Window, which may have changed.
			base.OnSystemColorsChanged(e);
			FilterImages(true);
		}

		protected override void OnPaint(PaintEventArgs pe)
		{
			// The same Graphics is used by every drawing step below.
			Graphics g = pe.Graphics;

			// let the base class draw the button
			base.OnPaint(pe);

            // Button appearance keeps the base class drawing unchanged: no check mark and no
            // transparent background pass.
            if(Appearance == System.Windows.Forms.Appearance.Button)
                return;

            // The background and caption go first so that the check mark is painted on top of
            // them.
            DrawCheckBoxBackground(pe.Graphics);

            // A disabled control always uses the Disable state, whatever hover or focus has set.
            DrawCheckBoxState(g,((this.Enabled)?drawState:DrawState.Disable));
		}

		protected override void OnMouseEnter(EventArgs e) 
		{
			// Hover and focus share the Hot state. Leaving with the mouse keeps Hot while focus
			// stays inside, but losing focus resets to Normal even if the mouse is still over the
			// control.
			base.OnMouseEnter (e);

			// set state for drawing as Hot
			drawState = DrawState.Hot;
			// drawState is read only during paint, so each change must be followed by a repaint.
			Invalidate();
		}

		protected override void OnMouseLeave(EventArgs e) 
		{
			base.OnMouseLeave (e);

			// only reset state to normal if it does not have focus
			if (!ContainsFocus) 
			{
				drawState = DrawState.Normal;
				Invalidate();
			}
		}

		protected override void OnGotFocus(EventArgs e) 
		{
			base.OnGotFocus (e);

			// set state as Hot
			drawState = DrawState.Hot;
			Invalidate();
		}

		protected override void OnLostFocus(EventArgs e) 
		{
			base.OnLostFocus (e);

			// set state as Normal
			drawState = DrawState.Normal;
			Invalidate();
		}

		/// <summary>
		/// The validity check runs before base.WndProc, so messages for a destroyed window are
		/// dropped entirely and are not passed on to the base class.
		/// </summary>
		protected override void WndProc(ref Message message) 
		{
			// make sure that control is not disposed. sometimes tooltip messages come despite the fact that
			// control has been disposed and disposed control accesses cause a crash!!
			if(!DrawUtil.IsValidWindowObject(this))
				return;

			// call base class implemetation first
			base.WndProc(ref message);

			// msg needed to redraw checkbox appearance when os theme is change 
			switch (message.Msg) 
			{
				// WM_THEMECHANGED
				case 794:

					// The handle is only released here. The next paint in the XP style reopens it,
					// so theme data always matches the current theme.
					if(hTheme != IntPtr.Zero)
					{
						UxTheme.CloseThemeData(hTheme);
						// Zeroing it is what makes DrawXPThemeCheckBox open a fresh handle and
						// stops the finalizer from closing it a second time.
						hTheme = IntPtr.Zero;
					}

					break;
			}
		}

		#endregion


		#region PROPERTIES AND ASSOCIATED FUNCTIONALITY
        [Category("CheckBoxEx Properties")]
        [Localizable(true)]
        [DefaultValue(VisualStyle.Standard)]
        [Description("The VisualStyle used to draw the button")]
        public VisualStyle VisualStyle
        {
            get { return visualStyle; }

            set  
            {
                // Only an actual change goes on to raise PropertyChange and repaint.
                if(visualStyle != value)
                {
                    visualStyle = value;	
					// base.FlatStyle is written directly, so this bypasses the FlatStyle
					// override's filter and always forces Flat.
					base.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
                    OnPropertyChanged(CheckBoxExProperty.VisualStyle);		
                }
            }
        }

		[Category("CheckBoxEx Properties")]
		[Description("Color to draw the normal state of the flat check box")]
		[Localizable(true)]
		public Color NormalColor
		{
			// Empty maps to ControlText at read time, so a colour left unset follows system colour
			// changes.
			get { return (normalColor==Color.Empty)?SystemColors.ControlText : normalColor; }
			set
			{
				// The comparison uses the raw field, so setting the value the getter already
				// returns (for example ControlText while the field is Empty) still counts as a
				// change.
				if(normalColor != value)
				{
					normalColor = value;
					OnPropertyChanged(CheckBoxExProperty.NormalColor);
				}
			}
		}

		/// <summary>
		/// Found by name by the designer serializer. The property is written only when a colour was
		/// explicitly set.
		/// </summary>
		private bool ShouldSerializeNormalColor() 
		{
			return normalColor != Color.Empty; 
		}

		/// <summary>
		/// Found by name by the designer for "Reset". Setting Empty returns the property to the
		/// system default.
		/// </summary>
		private void ResetNormalColor()
		{
			this.NormalColor = Color.Empty;
		}

		[Category("CheckBoxEx Properties")]
		[Description("Color to draw the hot state of the flat check box")]
		[Localizable(true)]
		public Color HotColor
		{
			// Empty maps to ColorUtil.SystemColorsHighlight at read time.
			get { return (hotColor==Color.Empty)? ColorUtil.SystemColorsHighlight : hotColor; }
			set
			{
				if(hotColor != value)
				{
					hotColor = value;
					OnPropertyChanged(CheckBoxExProperty.HotColor);
				}
			}
		}

		private bool ShouldSerializeHotColor() 
		{
			return hotColor != Color.Empty; 
		}

		private void ResetHotColor()
		{
			this.HotColor = Color.Empty;
		}

		[Category("CheckBoxEx Properties")]
		[Description("Color to draw the disable state of the flat check box")]
		[Localizable(true)]
		public Color DisableColor
		{
			// Empty maps to ControlDark. The test is written the other way round from the other
			// colour getters, but the result follows the same pattern.
			get { return (disableColor!=Color.Empty)? disableColor : SystemColors.ControlDark; }
			set
			{
				if(disableColor != value)
				{
					disableColor = value;
					OnPropertyChanged(CheckBoxExProperty.DisableColor);
				}
			}
		}

		private bool ShouldSerializeDisableColor() 
		{
			return disableColor != Color.Empty; 
		}

		private void ResetDisableColor()
		{
			this.DisableColor = Color.Empty;
		}

        /// <summary>
        /// When set, its image at index (int)DrawState draws the checked state in the Standard
        /// style, replacing the default bitmaps.
        /// </summary>
        [Category("CheckBoxEx Properties")]
        [Description("ImageListEx class to draw the checkbox checked state using custom images")]
        [Localizable(true)]
        [DefaultValue(null)]
        public ImageListEx CheckImageList
        {
            // The list is held by reference: changes made to it later are not noticed and cause no
            // repaint.
            get { return checkImageList; }

            set  
            {
                if(checkImageList != value)
                {
                    checkImageList = value;
                    OnPropertyChanged(CheckBoxExProperty.CheckImageList);		
                }
            }
        }

        [Category("CheckBoxEx Properties")]
        [Description("ImageListEx class to draw the checkbox unchecked state using custom images")]
        [Localizable(true)]
        [DefaultValue(null)]
        public ImageListEx UncheckImageList
        {
            get { return uncheckImageList; }

            set  
            {
                if(uncheckImageList != value)
                {
                    uncheckImageList = value;
                    OnPropertyChanged(CheckBoxExProperty.UncheckImageList);		
                }
            }
        }

        [Category("CheckBoxEx Properties")]
        [Description("ImageListEx class to draw the checkbox indeterminate state using custom images")]
        [Localizable(true)]
        [DefaultValue(null)]
        public ImageListEx IndeterminateImageList
        {
            get { return indeterminateImageList; }

            set  
            {
                if(indeterminateImageList != value)
                {
                    indeterminateImageList = value;
                    OnPropertyChanged(CheckBoxExProperty.IndeterminateImageList);		
                }
            }
        }

        [Category("CheckBoxEx Properties")]
        [Description("Style will always be set to Flat if the check button appearance is set to Normal. If the control appearance is set to Button, then the FlatStyle can be set to any of the values allowed by the FlatStyle enumeration.")]
        [Localizable(true)]
        [DefaultValue(FlatStyle.Flat)]
        public new FlatStyle FlatStyle
        {   
            get { return base.FlatStyle; }
            set 
            { 
                // Values other than Flat are only accepted while Appearance is Button; otherwise
                // they are silently ignored and the current style stays.
                if(value == FlatStyle.Flat || Appearance == System.Windows.Forms.Appearance.Button)
                    base.FlatStyle = value;
            }
        }

        [Category("CheckBoxEx Properties")]
        [Localizable(true)]
        [DefaultValue(Appearance.Normal)]
        public new Appearance Appearance
        {
            get {return base.Appearance;}
            set 
            { 
                // FlatStyle is forced to Flat before base.Appearance changes, because the
                // FlatStyle setter always accepts Flat.
                if(value == Appearance.Normal)
                {
                    FlatStyle = FlatStyle.Flat;

                    // Refreshes the property grid at design time so that it shows the forced
                    // FlatStyle.
                    if(DesignMode) TypeDescriptor.Refresh(this);
                }

                // Switching to Button does not change FlatStyle, so any style set later goes
                // through.
                base.Appearance = value;
            }
        }

        #endregion

        #region DRAWING FUNCTIONS

        // assigns drawing of control state to appropriate drawing function depending on visual style
		private void DrawCheckBoxState(Graphics g, DrawState state) 
		{
			// XPTheme falls back to the office 2003 painter, not Standard, when themes are
			// disabled.
			if (visualStyle == VisualStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled())
				DrawXPThemeCheckBox(g,state);
			else if (visualStyle == VisualStyle.Standard)
				DrawStandardCheckBox(g,state);
			else
				DrawOffice2003CheckBox(g,state);
		}

        // draws the background of the check box
        private void DrawCheckBoxBackground(Graphics g)
        {
			// draw transparent background if backcolor has been set to transparent. this is requierd since base
			// not draw background better what has been set on the control. first determine whether the control
			// is inside a tabpage of a tabcontrolex with xptheme tabs in which case the background must be drawn
			// this is the condition that must be met for transparent background drawing
			if(this.BackColor == Color.Transparent)
			{
				// Computed once and reused for both the parent-background test and the caption
				// test below.
				bool ShouldDrawTransparentBackground = ShouldPaintTransparentBackground(this.Parent);

				// no need to paint invisible background manually when inside a transparent background enabled
				// tabpage in which case the parent control background is painted which creates the trasnsparent
				// background effect. also not necessary to for painting parent background for toolbarex since 
				// they draw their own button backgrounds which serve as background for the check button
				if(this.Parent != null && this.Parent is ToolBarEx == false) 
				{
					// Inside a ToolBarEx the parent background is not painted, but the caption
					// below can still be drawn.
					if(ShouldDrawTransparentBackground || this.Parent.BackColor == Color.Transparent)
						DrawUtil.DrawParentBackground(g,this.Parent,this);
				}

				// draws an invible background when not in a transparent background enabled tabpage
				if(ShouldDrawTransparentBackground || this.Parent.BackColor == Color.Transparent)
				{
					// paints the invisible backcolor as normal for all case, calculate text layout
					Rectangle backRect = this.ClientRectangle;
					// The text area depends on the check mark size worked out by
					// GetCheckMarkRectangle.
					Rectangle textRect = GetTextLayoutRect(); 
				
					// draw caption all the time independent of caption alignment
					TextUtil.DrawAlignedText(g,textRect,this.Text,this.Font,this.ForeColor,SystemColors.GrayText,this.Enabled,
						this.TextAlign,this.RightToLeft,0,true);
				}
			}
        }

		// draws the check box using standard checkmarks from image resource file converted by color filtering
		private void DrawStandardCheckBox(Graphics g, DrawState state) 
		{
			// keep coping with system changes
			FilterImages(false);

			// initialize rectangle to use for drawing
			Rectangle buttonRect = this.ClientRectangle;

			// determine checkmark size
			if(indeterminateImageList != null && CheckState == CheckState.Indeterminate)
				checkMarkSize = indeterminateImageList.ImageSize.Width;
			else if(checkImageList != null && Checked)
				checkMarkSize = checkImageList.ImageSize.Width;
			else if(uncheckImageList != null && !Checked)
				checkMarkSize = uncheckImageList.ImageSize.Width;
			else
				checkMarkSize = DEFAULT_CHECK_MARK_SIZE;

			// Each custom image list holds one image per DrawState, indexed by its numeric value.
			Rectangle checkRect = GetCheckMarkRectangle();

			// draw using custom check mark images supplied by the imagelist property
			if(indeterminateImageList != null && CheckState == CheckState.Indeterminate)
			{
				// Custom lists win over the default bitmaps. Indeterminate is tested first because
				// Checked is also true in that state.
				indeterminateImageList.DrawImage(g,checkRect.Left,checkRect.Top,(int)state);
				return;
			}
			else if(checkImageList != null && Checked)
			{
				checkImageList.DrawImage(g,checkRect.Left,checkRect.Top,(int)state);
				return;
			}
			else if(uncheckImageList != null && !Checked)
			{
				uncheckImageList.DrawImage(g,checkRect.Left,checkRect.Top,(int)state);
				return;
			}

			// draw using defaut check mark images
			if(state == DrawState.Normal)                                              
			{
				// Indeterminate has to be tested before Checked, which is also true while
				// indeterminate.
				if(CheckState == CheckState.Indeterminate)
					g.DrawImage(checkMarkNormalIndeterminate, checkRect.Left, checkRect.Top);
				else if(Checked)
					g.DrawImage(checkMarkNormalChecked, checkRect.Left, checkRect.Top);
				else
					g.DrawImage(checkMarkNormalUnchecked, checkRect.Left, checkRect.Top);
			}
			else if(state == DrawState.Hot)
			{
				if(CheckState == CheckState.Indeterminate)
					g.DrawImage(checkMarkHotIndeterminate, checkRect.Left, checkRect.Top);
				else if(Checked)
					g.DrawImage(checkMarkHotChecked, checkRect.Left, checkRect.Top);
				else
					g.DrawImage(checkMarkHotUnchecked, checkRect.Left, checkRect.Top);
			}
			else if(state == DrawState.Disable)
			{
				if(CheckState == CheckState.Indeterminate)
					g.DrawImage(checkMarkDisableIndeterminate, checkRect.Left, checkRect.Top);
				else if(Checked)
					g.DrawImage(checkMarkDisableChecked , checkRect.Left, checkRect.Top);
				else
					g.DrawImage(checkMarkDisableUnchecked, checkRect.Left, checkRect.Top);
			}
		}

		// draws the checkbox using XP theming classes
		private void DrawXPThemeCheckBox(Graphics g, DrawState state) 
		{
			Rectangle checkRect = GetCheckMarkRectangle();

			// Opened lazily because Handle exists only once the window is created, which is
			// certain during paint.
			if(hTheme == IntPtr.Zero)
				hTheme = UxTheme.OpenThemeData(this.Handle,"BUTTON");

			// If the theme cannot be opened, nothing is drawn for the check mark.
			if(hTheme == IntPtr.Zero)
				return;

			// a trick to get the XP theme API to draw checked, unchecked and indeterminated control state in
			// conjuction with the draw state that is no indeterminate. xp theme api state values has a
			// strange requirement
			if(CheckState == CheckState.Indeterminate)
				UxTheme.DrawThemedButton(hTheme,ButtonType.CheckBox,g,checkRect,state + 8); // indeterminate = 8
			else if(Checked == false)
				UxTheme.DrawThemedButton(hTheme,ButtonType.CheckBox,g,checkRect,state);	
			else if(Checked)
				UxTheme.DrawThemedButton(hTheme,ButtonType.CheckBox,g,checkRect,state + 4);		// checked = 4
		}

        // draws the check box using custom office 2003 check mark
		private void DrawOffice2003CheckBox(Graphics g, DrawState state)
		{
			Rectangle checkRect = GetCheckMarkRectangle();
            // In an XP-themed TabControlEx the parent background already shows through, so the box
            // is not filled.
            bool shouldPaintTransparentBackground = ShouldPaintTransparentBackground(this.Parent);

            // draw a nicer (simpler) background than the default one which does not work well in the case of a preceeding button
            if(this.BackColor == Color.Transparent  && !shouldPaintTransparentBackground)
            {
                // The Control fill gives a solid base under the transparent box so that content
                // painted earlier does not show through it.
                using (Brush brush = new SolidBrush(SystemColors.Control))
                    g.FillRectangle(brush, checkRect);
            }

            // draw button backround i.e. slightly darker back area created by border highlights using office 2003 classe
            DrawUtil.DrawOffice2003Button(g,checkRect,state,this.BackColor);

            // draw check mark
            if(CheckState == CheckState.Checked && !Enabled)
                office2003ImageList.DrawImage(g,checkRect,2);
            else if(CheckState == CheckState.Checked)
                office2003ImageList.DrawImage(g,checkRect,0);
            else if(CheckState == CheckState.Indeterminate)
                office2003ImageList.DrawImage(g,checkRect,1); 
		}

		#endregion


        #region UTILITY FUNCTIONS

        // calculates rect for drawing check mark based on check align
        private Rectangle GetCheckMarkRectangle()
        {
            // determine checkmark size
            checkMarkSize = DEFAULT_CHECK_MARK_SIZE;

            // Only CheckImageList changes the size, whatever the current state is. An empty list
            // keeps 13.
            if(checkImageList != null && checkImageList.Count > 0)
                checkMarkSize = checkImageList.ImageSize.Width;

			// initialize rectangle to use for drawing
			Rectangle buttonRect = this.ClientRectangle;

			// Returns Empty if CheckAlign matches none of the nine values.
			Rectangle checkRect = Rectangle.Empty;

			// following code handles all possible check mark alignments for left to right and right to left
			if(this.RightToLeft == RightToLeft.No)
			{
				// The vertical centre is (Height-size)/2. For example, a height of 17 with size 13
				// gives a top offset of 2. Top alignments use a fixed offset of 2.
				if(CheckAlign == ContentAlignment.MiddleLeft)
					checkRect = new Rectangle(buttonRect.Left,buttonRect.Top+(buttonRect.Height-checkMarkSize)/2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.MiddleRight)
					checkRect = new Rectangle(buttonRect.Right-checkMarkSize,buttonRect.Top+(buttonRect.Height-checkMarkSize)/2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.MiddleCenter)
					checkRect = new Rectangle(buttonRect.Left+buttonRect.Width/2-(checkMarkSize/2+1),buttonRect.Top+(buttonRect.Height-checkMarkSize)/2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.TopLeft)
					checkRect = new Rectangle(buttonRect.Left,buttonRect.Top+2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.TopCenter)
					checkRect = new Rectangle(buttonRect.Left+buttonRect.Width/2-(checkMarkSize/2+1),buttonRect.Top+2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.TopRight)
					checkRect = new Rectangle(buttonRect.Right-checkMarkSize,buttonRect.Top+2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.BottomLeft)
					checkRect = new Rectangle(buttonRect.Left,buttonRect.Bottom-checkMarkSize,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.BottomCenter)
					checkRect = new Rectangle(buttonRect.Left+buttonRect.Width/2-(checkMarkSize/2+1),buttonRect.Bottom-checkMarkSize,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.BottomRight)
					checkRect = new Rectangle(buttonRect.Right-checkMarkSize,buttonRect.Bottom-checkMarkSize,checkMarkSize,checkMarkSize);
			}
			else
			{
				// Right-to-left mirrors the left and right alignments; the centre alignments are
				// unchanged.
				if(CheckAlign == ContentAlignment.MiddleLeft)
					checkRect = new Rectangle(buttonRect.Right-checkMarkSize,buttonRect.Top+(buttonRect.Height-checkMarkSize)/2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.MiddleRight)
					checkRect = new Rectangle(buttonRect.Left,buttonRect.Top+(buttonRect.Height-checkMarkSize)/2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.MiddleCenter)
					checkRect = new Rectangle(buttonRect.Left+buttonRect.Width/2-(checkMarkSize/2+1),buttonRect.Top+(buttonRect.Height-checkMarkSize)/2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.TopLeft)
					checkRect = new Rectangle(buttonRect.Right-checkMarkSize,buttonRect.Top+2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.TopCenter)
					checkRect = new Rectangle(buttonRect.Left+buttonRect.Width/2-(checkMarkSize/2+1),buttonRect.Top+2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.TopRight)
					checkRect = new Rectangle(buttonRect.Left,buttonRect.Top+2,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.BottomLeft)
					checkRect = new Rectangle(buttonRect.Right-checkMarkSize,buttonRect.Bottom-checkMarkSize,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.BottomCenter)
					checkRect = new Rectangle(buttonRect.Left+buttonRect.Width/2-(checkMarkSize/2+1),buttonRect.Bottom-checkMarkSize,checkMarkSize,checkMarkSize);
				else if(CheckAlign == ContentAlignment.BottomRight)
					checkRect = new Rectangle(buttonRect.Left,buttonRect.Bottom-checkMarkSize,checkMarkSize,checkMarkSize);
			}

            return checkRect;
        }

        // calculats rect for text layout based on text alignment and including checkmark calcuation
        private Rectangle GetTextLayoutRect()
        {
            // The caption area is reduced by the check mark's width or height plus a 2-pixel gap.
            Rectangle checkRect = GetCheckMarkRectangle();

            // initialize rectangle to use for drawing
            Rectangle backRect = this.ClientRectangle;

            Rectangle textRect = Rectangle.Empty;

			// Fixed at false, so the text layout always follows the left-to-right branches,
			// whatever RightToLeft is set to.
			bool isRightToLeft = false;

            // following code handles all possible text alignments for left to right and right to left text directions
			if(this.TextAlign == ContentAlignment.MiddleLeft && !isRightToLeft || 
				this.TextAlign == ContentAlignment.MiddleRight && isRightToLeft == true)
				textRect = new Rectangle(backRect.Left+checkRect.Width+2,backRect.Top,
					backRect.Width-checkRect.Width-2,backRect.Height);
			else if(this.TextAlign == ContentAlignment.MiddleRight && !isRightToLeft ||
				this.TextAlign == ContentAlignment.MiddleLeft && isRightToLeft == true)
				textRect = new Rectangle(backRect.Left,backRect.Top,backRect.Width-checkRect.Width-2,backRect.Height);
			else if(this.TextAlign == ContentAlignment.MiddleCenter)
				textRect = backRect;
			else if(this.TextAlign == ContentAlignment.TopLeft && !isRightToLeft ||
				this.TextAlign == ContentAlignment.TopRight && isRightToLeft == true)
				textRect = new Rectangle(backRect.Left+checkRect.Width+2,backRect.Top+checkRect.Height+2,
					backRect.Width-checkRect.Width-2,backRect.Height-checkRect.Height-2);
			else if(this.TextAlign == ContentAlignment.TopRight && !isRightToLeft ||
				this.TextAlign == ContentAlignment.TopLeft && isRightToLeft == true)
				textRect = new Rectangle(backRect.Left,backRect.Top+checkRect.Height+2,
					backRect.Width-checkRect.Width-2,backRect.Height-checkRect.Height-2);
			else if(this.TextAlign == ContentAlignment.TopCenter)
				textRect = new Rectangle(backRect.Left,backRect.Top+checkRect.Height+2,
					backRect.Width,backRect.Height-checkRect.Height-2);
			else if(this.TextAlign == ContentAlignment.BottomLeft && !isRightToLeft ||
				this.TextAlign == ContentAlignment.BottomRight && isRightToLeft == true)
				textRect = new Rectangle(backRect.Left+checkRect.Width+2,backRect.Top,
					backRect.Width-checkRect.Width-2,backRect.Height-checkRect.Height-2);
			else if(this.TextAlign == ContentAlignment.BottomRight && !isRightToLeft ||
				this.TextAlign == ContentAlignment.BottomLeft && isRightToLeft == true)
				textRect = new Rectangle(backRect.Left,backRect.Top,backRect.Width-checkRect.Width-2,backRect.Height-checkRect.Height-2);
			else if(this.TextAlign == ContentAlignment.BottomCenter)
				textRect = new Rectangle(backRect.Left,backRect.Top,backRect.Width,backRect.Height-checkRect.Height-2);

            // Returns Empty if TextAlign matches none of the branches.
            return textRect;
        }

		// used to dynmically filter the check mark images used according to currently affectiove colors. this
		// function also prevents filtering from taking place when the property valued did not actually change.
		private void FilterImages(bool force) 
		{	
			// default system value changed - update check marks NORMAL check marks in whatever style they are in
			if((NormalColor != oldNormalColor || force))  
			{
				// Stored before recolouring so the next call can tell whether anything changed.
				oldNormalColor = NormalColor;
				// Two passes per image: first black becomes the state colour, then white becomes
				// the window colour. The second pass reads the output of the first.
				checkMarkNormalChecked = DrawUtil.ChangeBitmapColor(this.defaultCheckMarkChecked,Color.Black,NormalColor);
				checkMarkNormalChecked = DrawUtil.ChangeBitmapColor(checkMarkNormalChecked,Color.White,SystemColors.Window);
				checkMarkNormalUnchecked = DrawUtil.ChangeBitmapColor(this.defaultCheckMarkUnchecked,Color.Black,NormalColor);
				checkMarkNormalUnchecked = DrawUtil.ChangeBitmapColor(checkMarkNormalUnchecked,Color.White,SystemColors.Window);
				checkMarkNormalIndeterminate = DrawUtil.ChangeBitmapColor(this.defaultCheckMarkIndeterminate,Color.Black,NormalColor);
				checkMarkNormalIndeterminate = DrawUtil.ChangeBitmapColor(checkMarkNormalIndeterminate,Color.White,SystemColors.Window);
			}

			// HOT check marks
			if((HotColor != oldHotColor || force))  
			{
				oldHotColor = HotColor;
				checkMarkHotChecked = DrawUtil.ChangeBitmapColor(this.defaultCheckMarkChecked,Color.Black,HotColor);
				checkMarkHotChecked = DrawUtil.ChangeBitmapColor(checkMarkHotChecked,Color.White,SystemColors.Window);
				checkMarkHotUnchecked = DrawUtil.ChangeBitmapColor(this.defaultCheckMarkUnchecked,Color.Black,HotColor);
				checkMarkHotUnchecked = DrawUtil.ChangeBitmapColor(checkMarkHotUnchecked,Color.White,SystemColors.Window);
				checkMarkHotIndeterminate = DrawUtil.ChangeBitmapColor(this.defaultCheckMarkIndeterminate,Color.Black,HotColor);
				checkMarkHotIndeterminate = DrawUtil.ChangeBitmapColor(checkMarkHotIndeterminate,Color.White,SystemColors.Window);
			}

			// DISABLED check marks
			if((this.DisableColor != oldDisableColor) || force)  
			{
				oldDisableColor = DisableColor;
				checkMarkDisableChecked = DrawUtil.ChangeBitmapColor(this.defaultCheckMarkChecked,Color.Black,DisableColor);
				checkMarkDisableChecked = DrawUtil.ChangeBitmapColor(checkMarkDisableChecked,Color.White,SystemColors.Window);
				checkMarkDisableUnchecked = DrawUtil.ChangeBitmapColor(this.defaultCheckMarkUnchecked,Color.Black,DisableColor);
				checkMarkDisableUnchecked = DrawUtil.ChangeBitmapColor(checkMarkDisableUnchecked,Color.White,SystemColors.Window);
				checkMarkDisableIndeterminate = DrawUtil.ChangeBitmapColor(this.defaultCheckMarkIndeterminate,Color.Black,DisableColor);
				checkMarkDisableIndeterminate = DrawUtil.ChangeBitmapColor(checkMarkDisableIndeterminate,Color.White,SystemColors.Window);
			}
		}

        // this function will return true if the parent is a tabpagex inside a tabcontrolex with xp theme tabs
        // used to restrict drawing only to the cases where we need to draw backgrounds. if the parent is not
        // a tabpagex in a xptheme tabcontrol than appropriate drawing is done by the base class
        private bool ShouldPaintTransparentBackground(Control parent)
        {
            Control checkParent = parent;

            // get the real container that is in charge of drawing backgrounds behind the tabpagex
            if(checkParent != null && checkParent is TabPageEx)
                checkParent = checkParent.Parent;

            if(checkParent != null)
            {
                TabControlEx tabParent = checkParent as TabControlEx;

                // Only the XPTheme tab style returns true. Any other parent, or no parent, returns
                // false.
                if(tabParent != null && tabParent.TabsStyle == TabsStyle.XPTheme)
                    return true;
            }

            return false;
        }

        #endregion
    }
}
