/*
 * Implements the drop-down arrow button of a ColorPicker and a window hook for the picker's edit
 * box. ArrowButton turns mouse input into the owning picker's DrawState and notifies the picker
 * when pressed. It paints from its own drawState field: first a background chosen by visual style,
 * border and focus rules, then either a themed combo-box arrow or a recoloured image.
 * ColorPickerEditCtrlHook intercepts WM.PAINT on the edit window and, while the picker is
 * disabled, draws the text itself in DisableTextColor.
 */
namespace SharpLibrary.WinControls {
	using System;
	using System.Drawing;
	using System.Text;
	using System.Windows.Forms;
	using System.ComponentModel;
	using System.Drawing.Drawing2D;

	using SharpLibrary.Win32;
	using SharpLibrary.General;

	/// <summary>
	/// Implements a extended Button control.
	/// </summary>
	[ToolboxItem (false)]
	internal class ArrowButton : Button {

		/// <summary>
		/// Owning picker. With the parameterless constructor it stays null, so the mouse handlers
		/// do nothing to any picker and painting draws nothing.
		/// </summary>
		ColorPicker colorPicker;
		/// <summary>
		/// State used for painting. It changes only through the DrawState property, which repaints
		/// on change.
		/// </summary>
		DrawState drawState;

		public ArrowButton () : base () {}

		public ArrowButton (ColorPicker colorPicker) : base () {

			// The button paints every pixel itself in OnPaint, with no background erase and with
			// double buffering. The parameterless constructor skips these styles.
			SetStyle (ControlStyles.UserPaint |
			          ControlStyles.Opaque | 
			          ControlStyles.AllPaintingInWmPaint |
			          ControlStyles.OptimizedDoubleBuffer,true);

			this.colorPicker			= colorPicker;
			// Keeps the arrow out of the tab order.
			this.TabStop				= false;
		}

		protected override void OnPaint (PaintEventArgs pe) {
			
			// The custom drawing runs after the base paint, so it covers whatever the base draws
			// in the same area.
			base.OnPaint (pe);

			Graphics g = pe.Graphics;

			// Paints from the drawState field, not from the picker's state.
			DrawArrowState (g, drawState);			
		}

		protected override void OnMouseDown (MouseEventArgs e) {
			
			base.OnMouseDown (e);

			if (colorPicker != null) {				
				// Marks the picker pressed. When hot tracking is off, it also sets
				// forcePressedState before notifying the picker with null event args.
				colorPicker.DrawState = DrawState.Pressed;

				if(colorPicker.DisableHotTracking) {
					colorPicker.forcePressedState=true;
				}

				colorPicker.OnArrowButtonDown(this,null);
			}
		}

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
        }

   
        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);
			// With a fixed border, DrawBackground picks colours by focus, so both the picker and
			// the button are repainted after focus leaves.
			if(colorPicker != null && colorPicker.FixedBorder)
			{
				colorPicker.Invalidate();
				Invalidate();
			}
        }

		protected override void OnMouseEnter (EventArgs e) {

			base.OnMouseEnter (e);
			
			if (colorPicker != null)
				colorPicker.DrawState = DrawState.Hot;
		}

		protected override void OnMouseLeave (EventArgs e) {

			base.OnMouseLeave (e);

			if (colorPicker == null)
				return;

			// MousePosition is in screen coordinates. It is converted to picker client
			// coordinates, so the state resets to Normal only if the cursor has left the whole
			// picker and the picker is unfocused. Moving onto the text area keeps the hot look.
			Point mousePosition		= Control.MousePosition;
		
			if (!(colorPicker.ClientRectangle.Contains(colorPicker.PointToClient(mousePosition)) || colorPicker.ColorPickerHasFocus))
				colorPicker.DrawState = DrawState.Normal;
		}
		
		protected override void WndProc(ref Message m) {

			// If DrawUtil reports the window object invalid, the message is dropped and never
			// reaches base.WndProc.
			if (!DrawUtil.IsValidWindowObject(this))
				return;

			switch (m.Msg) {	
					
				case WM.MOUSEMOVE:

					if (colorPicker != null) {

						// Asks again for a leave notification on every move, so WM.MOUSELEAVE
						// arrives when the cursor exits.
						DrawUtil.RequestMouseLeaveMessage (m.HWnd);
					
						// While the drop-down is open, hovering keeps the picker pressed rather
						// than hot.
						if (colorPicker.ColorPickerDropDown.Visible)
							colorPicker.DrawState = DrawState.Pressed;
						else
							colorPicker.DrawState = DrawState.Hot; 
					}
					break;

				case WM.MOUSELEAVE:

					// Same test as OnMouseLeave: the state resets only when the cursor is outside
					// the picker and the picker lacks focus.
					Point mousePosition		= Control.MousePosition;
				
					if (colorPicker != null) {

						if (!(colorPicker.ClientRectangle.Contains(colorPicker.PointToClient(mousePosition)) || colorPicker.ColorPickerHasFocus))
							colorPicker.DrawState = DrawState.Normal;
					}
					break;
			}				
								
			// Both handled messages still fall through to normal processing.
			base.WndProc (ref m);
		}

		/// <summary>
		/// The empty override stops autoscaling from changing the button's size.
		/// </summary>
		[Obsolete]
		protected override void ScaleCore (float dx, float dy) {
			// prevent WinForms from scaling our button
		}

		internal DrawState DrawState {
			get {
				return drawState;
			}
			set {
				if (drawState != value) {
					drawState = value;
					// Repaints only on a real change, so repeated sets from mouse moves cost
					// nothing.
					Invalidate ();
				}
			}
		}

		private void DrawArrowState (Graphics g, DrawState state) {

			if (colorPicker == null)
				return;
			
            // Color.Empty means no custom border colour was set.
            bool hasCustomBorder = (colorPicker.CustomBorderColor != Color.Empty);
            // A pressed look only persists while colorDropDown is visible or a custom border is
            // set; otherwise Pressed is drawn as Hot.
            if(state == DrawState.Pressed && !colorPicker.colorDropDown.Visible && !hasCustomBorder)
				state=DrawState.Hot;

			DrawBackground (g, state);

			// The themed arrow needs both the XPTheme style and themes enabled in Windows;
			// otherwise the image arrow is used.
			if (colorPicker.VisualStyle == VisualStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled ())
				DrawXPThemedArrow (g, state);
			else
				DrawStandardArrow (g, state);
		}

		private void DrawStandardArrow (Graphics g, DrawState state) {

			Rectangle clientRectangle	= this.ClientRectangle;
			
			// Image size is truncated to whole pixels.
			SizeF     sizef				= this.Image.PhysicalDimension;

			int imageWidth				= (int)sizef.Width;
			int imageHeight				= (int)sizef.Height;

			// If the image does not fit the client area, no arrow is drawn.
			if (imageWidth <= clientRectangle.Width && imageHeight <= clientRectangle.Height) {

				// Here y is the horizontal offset and x the vertical one, and they are passed
				// swapped. For a 16x21 button and a 7x4 image, y=(16-7)/2=4 and x=(21-4)/2+1=9, so
				// the image lands at (4,9), one pixel below centre.
				int y = (this.Width-imageWidth)/2;
				int x = ((this.Height-imageHeight)/2)+1;

				DrawImage(g, state, this.Image, y, x);
			}
		}

		private void DrawXPThemedArrow (Graphics g, DrawState state) {

			Rectangle rectangle 		= this.ClientRectangle;

			// With rounded corners the whole client area is filled. The arrow rectangle is then
			// grown one pixel on every side, beyond the client edges.
			if (colorPicker.DrawRoundedCorners) {
				using (Brush brush = new SolidBrush (colorPicker.BackColor))
					g.FillRectangle (brush, rectangle.Left, rectangle.Top, rectangle.Width, rectangle.Height);
				
				rectangle.Inflate (1, 1);
			} else {
				using (Brush brush = new SolidBrush (colorPicker.BackColor))
					g.FillRectangle (brush, rectangle.Left, rectangle.Top + 1, rectangle.Width - 1, rectangle.Height - 2);
				
				// For a 16x21 client, shrinking gives (1,1,14,19), and shifting left by two gives
				// (-1,1,16,19), so the arrow overlaps the left edge.
				rectangle.Inflate (-1, -1);
				rectangle = new Rectangle (rectangle.Left - 2, rectangle.Top, rectangle.Width + 2, rectangle.Height);
			}

			// The COMBOBOX theme handle is opened on first draw and cached in the picker. If
			// opening fails, no arrow is drawn.
			if (colorPicker.hTheme == IntPtr.Zero && colorPicker.hTheme == IntPtr.Zero)
				colorPicker.hTheme = UxTheme.OpenThemeData (Handle, "COMBOBOX");

			if (colorPicker.hTheme == IntPtr.Zero)
				return;

			// Uses the drawState field, not the state parameter, so the Pressed-to-Hot downgrade
			// from DrawArrowState does not reach the themed arrow.
			UxTheme.DrawThemedComboBoxArrow (colorPicker.hTheme, g, rectangle, this.drawState);
		}

		/// <summary>
		/// Only Normal/Disable and Hot/Pressed are handled; any other state leaves the background
		/// undrawn.
		/// </summary>
		private void DrawBackground (Graphics g, DrawState state) {

			Rectangle rectangle = this.ClientRectangle;

			if (state == DrawState.Normal || state == DrawState.Disable) {
				
				// Office2003 normal gradient. Without rounded corners it stops one pixel short of
				// the right and bottom edges.
				if (colorPicker.VisualStyle == VisualStyle.Office2003 && state == DrawState.Normal) {	
					if (colorPicker.DrawRoundedCorners)
						DrawUtil.DrawOffice2003GradientBackground (g, 
						               new Rectangle (rectangle.Left, rectangle.Top, rectangle.Width, rectangle.Height), 
						               LinearGradientMode.Vertical, ButtonState.Normal);
					else
						DrawUtil.DrawOffice2003GradientBackground (g, 
						                                           new Rectangle (rectangle.Left, rectangle.Top , rectangle.Width -1 , rectangle.Height -1 ),
						                                           LinearGradientMode.Vertical, ButtonState.Normal);	
			
				} else {
			
					// Later checks win: a disabled picker overrides the IDE highlight, which
					// overrides the focus colour.
					Color normalColor = colorPicker.NormalColor;

					if (colorPicker.FixedBorder && colorPicker.ColorPickerHasFocus)
						normalColor	= ColorUtil.VSNetSelectionColor;
				
					if (colorPicker.FixedBorder &&
					    colorPicker.VisualStyle == VisualStyle.IDE &&
					    state != DrawState.Disable && 
					    colorPicker.DrawArrowHighlightedOnFixedBorder)
                        normalColor = colorPicker.SelectedColor;

					if (!colorPicker.Enabled)
						normalColor = colorPicker.DisableColor;
			
					using (Brush brush = new SolidBrush (normalColor))
						g.FillRectangle (brush, rectangle);				
				}

				// draw a border
				Color borderColor = colorPicker.BackColor;

				if (state == DrawState.Disable)
					borderColor = colorPicker.DisableBorderColor;
				
				if (!colorPicker.DrawRoundedCorners) {

					// Both branches draw the same rectangle and differ only in colour:
					// HotBorderColor when focused, otherwise CustomBorderColor. Width-1 and
					// Height-1 are used because a one-pixel pen covers one pixel beyond the given
					// size.
					if (colorPicker.FixedBorder && state != DrawState.Disable) {
						
						if (colorPicker.ColorPickerHasFocus)
							borderColor	= colorPicker.HotBorderColor;
						else
                            borderColor = colorPicker.CustomBorderColor;
						
						using (Pen borderPen = new Pen (borderColor))
							g.DrawRectangle (borderPen, rectangle.Left, rectangle.Top, rectangle.Width - 1, rectangle.Height - 1);
					} else {
						using (Pen borderPen = new Pen (borderColor))
							g.DrawRectangle (borderPen, rectangle.Left, rectangle.Top, rectangle.Width - 1, rectangle.Height - 1);
					}
					
					// Draws a BackColor line down the left column, from Top+1 to Bottom-2, to
					// divide the arrow from the text area.
					if (state == DrawState.Disable || (colorPicker.FixedBorder && !colorPicker.DrawArrowHighlightedOnFixedBorder)
					    || ((colorPicker.DrawArrowHighlightedOnFixedBorder && 
					         colorPicker.VisualStyle == VisualStyle.Office2003))) {
						using (Pen dividerPen = new Pen (colorPicker.BackColor))
							g.DrawLine (dividerPen, new Point (rectangle.Left, rectangle.Top + 1), new Point (rectangle.Left, rectangle.Bottom - 2));
					}
				} else if (colorPicker.FixedBorder && state != DrawState.Disable && 
				           colorPicker.DrawArrowHighlightedOnFixedBorder && 
				           colorPicker.VisualStyle == VisualStyle.IDE) {
					using (Pen dividerPen = new Pen (colorPicker.CustomBorderColor))
						g.DrawRectangle (dividerPen, rectangle.Left, rectangle.Top, rectangle.Width - 1, rectangle.Height - 1);
				}					
			} else if (state == DrawState.Hot || state == DrawState.Pressed) {

				
				if (colorPicker.VisualStyle == VisualStyle.Office2003) {
					ButtonState buttonState = ButtonState.Flat;
					// Pushed is chosen from the drawState field, so it can differ from the
					// possibly downgraded state parameter.
					if (this.drawState == DrawState.Pressed)
						buttonState = ButtonState.Pushed;

					DrawUtil.DrawOffice2003GradientBackground (g, 
					                                           new Rectangle (rectangle.Left, rectangle.Top , rectangle.Width -1 , rectangle.Height -1 ),
					                                           LinearGradientMode.Vertical, buttonState);
                    
                    using(Pen pen = new Pen(ColorUtil.Office2003DarkGripper)) 
                    {
                        g.DrawRectangle(pen, rectangle.Left, rectangle.Top , rectangle.Width -1 , rectangle.Height -1 );
                    }			
			
				} else {
			
					// Start from PressedColor and override in order: Hot uses SelectedColor, an
					// unfocused hot fixed border uses NormalColor, and IDE with a fixed border
					// uses SelectedColor unless pressed.
					Color hotColor = colorPicker.PressedColor;
				
					if (state == DrawState.Hot)
						hotColor = colorPicker.SelectedColor;

					// if it should be a hot border then just use a norm colour
					// when not selecte
					if (colorPicker.FixedBorder && state == DrawState.Hot && !colorPicker.ColorPickerHasFocus) {
						hotColor	= colorPicker.NormalColor;
					}
					
					if (colorPicker.FixedBorder && colorPicker.VisualStyle == VisualStyle.IDE && state != DrawState.Pressed)
						hotColor	= colorPicker.SelectedColor;

					using (Brush brush = new SolidBrush (hotColor))
						g.FillRectangle (brush, rectangle);
				
					// An unfocused hot fixed border draws in CustomBorderColor; every other hot or
					// pressed case gets a HotBorderColor border.
					if (colorPicker.FixedBorder && state == DrawState.Hot && !colorPicker.ColorPickerHasFocus) {

						if (!colorPicker.DrawRoundedCorners || Focused) {
							using (Pen borderPen = new Pen (colorPicker.CustomBorderColor))
								g.DrawRectangle (borderPen, rectangle.Left, rectangle.Top, rectangle.Width - 1, rectangle.Height - 1);
						}
						
						if (!colorPicker.DrawRoundedCorners && !colorPicker.FixedBorder) {
							using (Pen dividerPen = new Pen (colorPicker.BackColor))
								g.DrawLine (dividerPen, new Point (rectangle.Left, rectangle.Top + 1), new Point (rectangle.Left, rectangle.Bottom - 2));
						}
						
						if (!Focused && colorPicker.FixedBorder && colorPicker.VisualStyle == VisualStyle.IDE) {
                            Color idecolor = colorPicker.CustomBorderColor;
                            using (Pen borderPen = new Pen(idecolor))
                            {
								g.DrawRectangle (borderPen, rectangle.Left, rectangle.Top, rectangle.Width - 1, rectangle.Height - 1);
							}
						}
					} else {
						using (Pen borderPen = new Pen (colorPicker.HotBorderColor))
							g.DrawRectangle (borderPen, rectangle.Left, rectangle.Top, rectangle.Width - 1, rectangle.Height - 1);
					}
				}
			}
		}

		/// <summary>
		/// Reads this.Image rather than the image parameter, and builds a new Bitmap from it on
		/// every paint. Color.Black is passed with DisableArrowColor when disabled, otherwise with
		/// ArrowColor.
		/// </summary>
		private void DrawImage (Graphics g, DrawState state, Image image, int x, int y) {
			
			SizeF sizef				= this.Image.PhysicalDimension;

			int imageWidth			= (int)sizef.Width;
			int imageHeight			= (int)sizef.Height;

			if (state == DrawState.Disable) {
			
				DrawUtil.DrawSwappedColorBitmap (g, Color.Black, 
				                                 colorPicker.DisableArrowColor, 
				                                 x, y, new Bitmap (this.Image), FlipType.None);
			} else {

				DrawUtil.DrawSwappedColorBitmap (g, Color.Black, 
				                                 colorPicker.ArrowColor, 
				                                 x, y, new Bitmap (this.Image), FlipType.None);
			}
		}
		
	}

	/// <summary>
	/// Implements custom hook for ColorTextBox in ColorPicker.
	/// </summary>
	internal class ColorPickerEditCtrlHook : NativeWindow {

		ColorPicker colorPicker;
		/// <summary>
		/// Set after a disabled repaint so the following WM.PAINT is swallowed and cannot overwrite
		/// the custom drawing.
		/// </summary>
		bool ignoreNextPaintMessage;

		public ColorPickerEditCtrlHook (ColorPicker colorPicker) {

			this.colorPicker			= colorPicker;
		}

		public bool Focused {
			get {
				// True when the window holding keyboard focus is this hooked handle.
				return WindowsAPI.GetFocus() ==this.Handle;
			}
		}

		protected override void WndProc (ref Message m) {
			
			switch (m.Msg) {	
				
				case WM.PAINT:
										
					// cater for disabled states
					if (ignoreNextPaintMessage) {
						ignoreNextPaintMessage = false;
						return;
					}
					// When disabled, the edit control paints normally first, then the disabled
					// look is drawn over it, and the next WM.PAINT is skipped.
					if(!colorPicker.Enabled) {
						base.WndProc (ref m);
						ignoreNextPaintMessage = true;
						DrawDisableState ();
						return;
					}
					break;				
			}

			base.WndProc (ref m);
		}

		private void DrawDisableState () {

			// Draws straight onto the window outside the paint cycle, so the base paint must
			// already have finished.
			using (Graphics g = Graphics.FromHwnd (this.Handle)) {

				RECT rect = new RECT ();
				WindowsAPI.GetClientRect(this.Handle, ref rect);
			
				// Converts the RECT edges to a size, for example left 0, right 80 gives width 80.
				Rectangle clientRectangle = new Rectangle (rect.left, rect.top, 
				                                           rect.right - rect.left, rect.bottom - rect.top);
			
				using (Brush brush = new SolidBrush (colorPicker.BackColor))
					g.FillRectangle (brush, clientRectangle);

				// Reads the window text into a 512-character buffer; longer text is cut off.
				StringBuilder windowText = new StringBuilder (512);
				WindowsAPI.GetWindowText(this.Handle, windowText, 512);

				using (Brush brush = new SolidBrush (colorPicker.DisableTextColor)) {

					string text				= windowText.ToString();
					Size textSize			= TextUtil.GetTextSize(g, text,
					                                               colorPicker.ColorTextBox.Font);
					// Text starts two pixels left of the client edge and is centred vertically;
					// for a 20-pixel-high client and 14-pixel-high text, y = 0+(20-14)/2 = 3.
					Point point				= new Point (rect.left - 2, 
					                                                   rect.top + (rect.bottom - textSize.Height)/2);

					g.DrawString(text, colorPicker.ColorTextBox.Font, brush, point);
				}
			}
		}
	}
}
