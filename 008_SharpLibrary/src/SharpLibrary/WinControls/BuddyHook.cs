using System;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.Win32;
using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Hook that intercepts the messages sent to the NumericUpDownEx control so that some client specific behavior
	/// can be applied
	/// </summary>
	internal class BuddyHook : NativeWindow
	{
		private NumericUpDownEx parentControl;
		private DrawState drawState;
		private Point lastClickedPoint;

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="parentControl"></param>
		public BuddyHook(NumericUpDownEx parentControl)
		{
			this.parentControl = parentControl;
			this.parentControl.EnabledChanged += new EventHandler(OnParentEnabledChanged);
		}

		protected override void WndProc(ref Message m)
		{
			// The parent sees every message first, including WM_PAINT, before this hook handles
			// it.
			parentControl.ProcessMouseMessage(ref m);
			switch (m.Msg)
			{
				case (int)WindowMessages.WM_PAINT:
					// WM_PAINT is handled here and never reaches the default procedure, so the
					// buttons are drawn only by OnWM_PAINT.
					OnWM_PAINT(ref m);
					return;
				case (int)WindowMessages.WM_LBUTTONDOWN:
					// The default handling runs first. Then Pressed and the click point are
					// recorded; the point is in client coordinates taken from lParam and decides
					// which half is drawn pressed.
					base.WndProc(ref m);
					drawState = SharpLibrary.WinControls.DrawState.Pressed;
					lastClickedPoint = WindowsAPI.GetPointFromLPARAM(m.LParam);
					return;
				case (int)WindowMessages.WM_LBUTTONUP:
					base.WndProc(ref m);
					// MousePosition and GetWindowRect are both in screen coordinates. Inflate(-2,
					// -2) trims 2 pixels from each side, so a 100x20 window tests against 96x16.
					Point mousePoint = Control.MousePosition;
					Rectangle windowRect = WindowsAPI.GetWindowRect(parentControl.Handle);
					windowRect.Inflate(-2, -2);
					if (!windowRect.Contains(mousePoint) && !parentControl.Focused)
					{
						drawState = SharpLibrary.WinControls.DrawState.Normal;
					}
					else
					{
						drawState = SharpLibrary.WinControls.DrawState.Hot;
					}
					// (-1, -1) marks that no click is pending; the paint code checks X != -1
					// before drawing a half as pressed.
					lastClickedPoint = new Point(-1, -1);
					return;
				case (int)WindowMessages.WM_CREATE:
					if (WindowsAPI.IsCommonCtrl6()) WindowsAPI.DisableWindowsXPTheme(this.Handle);
					break;
			}
			base.WndProc(ref m);
		}

		// DrawState Property
		internal DrawState DrawState
		{
			get { return drawState; }
			set
			{
				drawState = value;
				// Only this setter repaints. Direct writes to the field inside WndProc wait for
				// the next paint.
				Invalidate();
			}
		}

		// Invalidate method
		internal void Invalidate()
		{
			// The last argument 1 asks for the background to be erased when the window is
			// repainted.
			WindowsAPI.InvalidateRect(Handle, IntPtr.Zero, 1);
		}

		// Draw the buttons with mouse over/out effect
		private void OnWM_PAINT(ref Message m)
		{
			System.Drawing.Rectangle myRect = WindowsAPI.GetClientRect(Handle);
			if (myRect.Width == 0 || myRect.Height == 0) return;
			PAINTSTRUCT ps = new PAINTSTRUCT();
			WindowsAPI.BeginPaint(Handle, ref ps);
			// When the parent is Hot, a Normal state here is raised to Hot. This field write lasts
			// beyond this paint.
			if (parentControl.DrawState == DrawState.Hot && drawState == DrawState.Normal) drawState = SharpLibrary.WinControls.DrawState.Hot;
			// With an empty update area nothing is drawn, but EndPaint still runs to match
			// BeginPaint.
			if (ps.rcPaint.Width != 0 && ps.rcPaint.Height != 0)
			{
				// Create graphics from paintstruct hdc               
				Graphics graphics = Graphics.FromHdc(ps.hdc);

				// Create double buffer
				DoubleBuffer dblbuff = new DoubleBuffer();

				// Get the buffered graphics
				Graphics memoryGraphics = dblbuff.RequestBuffer(myRect.Width, myRect.Height, graphics);

				// This holds the full client height, and each button is height/2 - 1 tall. For a
				// height of 20: the upper button starts at 0 with height 9, the lower starts at 11
				// with height 9, and rows 9 and 10 lie between them.
				int halfHeight = myRect.Height;

				// Calculate the upper rectangle of the up-down buttons
                System.Drawing.Rectangle upperRect = new System.Drawing.Rectangle(myRect.Left, myRect.Top, myRect.Width, (halfHeight / 2) - 1);

				// Calculate the lower rectangle of the up-down buttons
                System.Drawing.Rectangle lowerRect = new System.Drawing.Rectangle(myRect.Left, myRect.Top + (halfHeight / 2) - 1 + 2, myRect.Width, (halfHeight / 2) - 1);

				bool isWinXP = (parentControl != null && parentControl.VisualStyle == VisualStyle.XPTheme &&
					WindowsAPI.IsWindowsXPThemeEnabled());

				// With common controls 6 and no XP drawing, each button loses one pixel of width
				// and height, and the upper button moves down one pixel: (0,0,w,9) becomes
				// (0,1,w-1,8).
				if (!isWinXP && WindowsAPI.IsCommonCtrl6())
				{
                    upperRect = new System.Drawing.Rectangle(upperRect.Left, upperRect.Top + 1, upperRect.Width - 1, upperRect.Height - 1);
                    lowerRect = new System.Drawing.Rectangle(lowerRect.Left, lowerRect.Top, lowerRect.Width - 1, lowerRect.Height - 1);
				}

				// Office2003 takes the themed path even when XP themes are not enabled.
				if (isWinXP || (parentControl != null && parentControl.VisualStyle == VisualStyle.Office2003))
				{
					DrawXPThemedNumericUpDown(memoryGraphics, myRect, upperRect, lowerRect);
				}
				else
				{
					DrawStandardNumericUpDown(memoryGraphics, myRect, upperRect, lowerRect);
				}
				// Paint to original graphics
				dblbuff.PaintBuffer(graphics, 0, 0);
				// The buffer and the Graphics built on the hdc are disposed before EndPaint
				// releases that hdc.
				dblbuff.Dispose();
				graphics.Dispose();
			}
			WindowsAPI.EndPaint(Handle, ref ps);
		}

		// Draw the NumericUpDownEx using WindowsXP themes
		private void DrawXPThemedNumericUpDown(Graphics memoryGraphics, System.Drawing.Rectangle rc,
			System.Drawing.Rectangle upperRect, System.Drawing.Rectangle lowerRect)
		{
			// Fill the background
			Color backgroundColor = parentControl.BackColor;

			// We should try to paint the buttons with the disabled, here we just change the background color
			if (!parentControl.Enabled)
			{
				// Disable is written to the field and stays until OnParentEnabledChanged sets it
				// back to Normal.
				drawState = SharpLibrary.WinControls.DrawState.Disable;
				backgroundColor = SystemColors.Control;
			}
			using (Brush backgroundBrush = new SolidBrush(backgroundColor))
			{
				memoryGraphics.FillRectangle(backgroundBrush, rc);
			}
			// The theme handle is opened on first use and kept on the parent. If opening fails,
			// only the background is drawn, and the next paint tries again.
			if (parentControl.hTheme == IntPtr.Zero) parentControl.hTheme = UxTheme.OpenThemeData(Handle, "SPIN");

			// Draw upper button
			if (parentControl.hTheme != IntPtr.Zero)
			{
				DrawState tempState = drawState;

				// Pressed applies only to the half that holds the last click; the other half is
				// drawn Hot.
				if (drawState == SharpLibrary.WinControls.DrawState.Pressed && upperRect.Contains(lastClickedPoint) &&
					lastClickedPoint.X != -1) tempState = SharpLibrary.WinControls.DrawState.Pressed;
				else if (drawState == SharpLibrary.WinControls.DrawState.Hot || drawState == SharpLibrary.WinControls.DrawState.Pressed)
				{
					// Hot is kept unless DisableHotTracking is set and the control is unfocused. A
					// Pressed state always gives Hot to the half that was not clicked.
					if (drawState != SharpLibrary.WinControls.DrawState.Hot || !parentControl.DisableHotTracking ||
						parentControl.Focused) tempState = SharpLibrary.WinControls.DrawState.Hot;
					else tempState = SharpLibrary.WinControls.DrawState.Normal;
				}
				if (parentControl != null && parentControl.VisualStyle == VisualStyle.XPTheme)
				{
					UxTheme.DrawThemedSpinArrow(parentControl.hTheme, SharpLibrary.Win32.SpinType.Up, memoryGraphics, upperRect, tempState);
				}
				else
				{
					// The buttons are filled with the back color of the control
					Color officeFillColor = parentControl.BackColor;
					if (!parentControl.Enabled)
					{
						// When the control is disabled we fill with the default color for disabled buttons
						officeFillColor = SystemColors.Control;
					}

					// Call the utility method to paint the upper button using Office 2003 style
					DrawUtil.DrawOffice2003Button(memoryGraphics, upperRect, tempState, officeFillColor);
				}

				// Draw lower button
				tempState = drawState;

				if (drawState == SharpLibrary.WinControls.DrawState.Pressed && lowerRect.Contains(lastClickedPoint) &&
					lastClickedPoint.X != -1) tempState = SharpLibrary.WinControls.DrawState.Pressed;
				else if (drawState == SharpLibrary.WinControls.DrawState.Hot || drawState == SharpLibrary.WinControls.DrawState.Pressed)
				{
					if (drawState != SharpLibrary.WinControls.DrawState.Hot || !parentControl.DisableHotTracking ||
						parentControl.Focused) tempState = SharpLibrary.WinControls.DrawState.Hot;
					else tempState = SharpLibrary.WinControls.DrawState.Normal;
				}
				if (parentControl != null && parentControl.VisualStyle == VisualStyle.XPTheme)
				{
					UxTheme.DrawThemedSpinArrow(parentControl.hTheme, SharpLibrary.Win32.SpinType.Down, memoryGraphics, lowerRect, tempState);
				}
				else
				{
					// The buttons are filled with the back color of the control
					Color officeFillColor = parentControl.BackColor;
					if (!parentControl.Enabled)
					{
						// When the control is disabled we fill with the default color for disabled buttons
						officeFillColor = SystemColors.Control;
					}

					// Call the utility method to paint the lower button using Office 2003 style
					DrawUtil.DrawOffice2003Button(memoryGraphics, lowerRect, tempState, officeFillColor);
				}

				// Draw the up-arrow and down-arrow
				if (parentControl != null && parentControl.VisualStyle == VisualStyle.Office2003)
					DrawArrows(memoryGraphics, rc, upperRect, lowerRect);
			}
		}

		// Draw the NumericUpDownEx in the standard way
		private void DrawStandardNumericUpDown(Graphics memoryGraphics, System.Drawing.Rectangle rc,
			System.Drawing.Rectangle upperRect, System.Drawing.Rectangle lowerRect)
		{
			// Fill the background
			Color backgroundColor = parentControl.BackColor;
			if (!parentControl.Enabled)
			{
				backgroundColor = SystemColors.Control;
			}
			using (Brush backgroundBrush = new SolidBrush(backgroundColor))
			{
				memoryGraphics.FillRectangle(backgroundBrush, rc);
			}
			bool drawUpperSquare = true;
			bool drawLowerSquare = true;

			// Choose the right fill color for the upper arrow depending on the different states
			Color upperArrowColor = parentControl.ArrowsNormalBackColor;
			// This uses the same state rules as the themed path, but picks fill colours instead of
			// theme states.
			if (drawState == SharpLibrary.WinControls.DrawState.Pressed && upperRect.Contains(lastClickedPoint) &&
				lastClickedPoint.X != -1)
			{
				upperArrowColor = parentControl.ArrowsPressedBackColor;
			}
			else if (drawState == SharpLibrary.WinControls.DrawState.Hot || drawState == SharpLibrary.WinControls.DrawState.Pressed)
			{
				if (drawState != SharpLibrary.WinControls.DrawState.Hot || !parentControl.DisableHotTracking || parentControl.Focused)
					upperArrowColor = parentControl.ArrowsHotBackColor;
				else drawUpperSquare = false;
			}

			// Choose the right fill color for the lower arrow depending on the different states
			Color lowerArrowColor = parentControl.ArrowsNormalBackColor;
			if (drawState == SharpLibrary.WinControls.DrawState.Pressed && lowerRect.Contains(lastClickedPoint) &&
				lastClickedPoint.X != -1)
			{
				lowerArrowColor = parentControl.ArrowsPressedBackColor;
			}
			else if (drawState == SharpLibrary.WinControls.DrawState.Hot || drawState == SharpLibrary.WinControls.DrawState.Pressed)
			{
				if (drawState != SharpLibrary.WinControls.DrawState.Hot || !parentControl.DisableHotTracking || parentControl.Focused)
					lowerArrowColor = parentControl.ArrowsHotBackColor;
				else drawLowerSquare = false;
			}

			// If the control is has fixed border and also "DrawArrowsHighlightedOnFixedBorder" is set then paint the arrows
			// using the Hot color all the time.
			if (parentControl != null && parentControl.IsFixedBorder && parentControl.DrawArrowsHighlightedOnFixedBorder &&
				drawState != SharpLibrary.WinControls.DrawState.Pressed)
			{
				// This writes the field itself, so Hot carries over to later paints.
				drawState = SharpLibrary.WinControls.DrawState.Hot;
				upperArrowColor = parentControl.ArrowsHotBackColor;
				lowerArrowColor = parentControl.ArrowsHotBackColor;
				drawUpperSquare = drawLowerSquare = true;
			}

			// Get the border color of the arrows
			Color borderColor = parentControl.BorderColor;
			// A disabled control overrides every colour chosen above, including the fixed-border
			// highlight.
			if (!parentControl.Enabled)
			{
				// We don't have the "Disabled" DrawState control so we do it manually
				drawState = SharpLibrary.WinControls.DrawState.Disable;

				// Draw the arrows with the proper colors to indicate the disabled state
				borderColor = SystemColors.ControlDark;
				upperArrowColor = SystemColors.Control;
				lowerArrowColor = SystemColors.Control;
			}

			// Paint the upper arrow square
			using (Brush upperArrowBrush = new SolidBrush(upperArrowColor))
			{
				memoryGraphics.FillRectangle(upperArrowBrush, upperRect);
			}
			// In the Normal state the squares are filled and no border is drawn.
			if (drawState != SharpLibrary.WinControls.DrawState.Normal)
			{
				if (drawUpperSquare && drawLowerSquare)
				{
					using (Pen normalPen = new Pen(borderColor))
					{
						memoryGraphics.DrawRectangle(normalPen, upperRect.Left, upperRect.Top, upperRect.Width - 1, upperRect.Height - 1);
					}
				}
			}

			// Paint the lower arrow square
			using (Brush lowerArrowBrush = new SolidBrush(lowerArrowColor))
			{
				memoryGraphics.FillRectangle(lowerArrowBrush, lowerRect);
			}
			if (drawState != SharpLibrary.WinControls.DrawState.Normal)
			{
				if (drawUpperSquare && drawLowerSquare)
				{
					using (Pen normalPen = new Pen(borderColor))
					{
						memoryGraphics.DrawRectangle(normalPen, lowerRect.Left, lowerRect.Top, lowerRect.Width - 1, lowerRect.Height - 1);
					}
				}
			}

			// Paint the arrows
			DrawArrows(memoryGraphics, rc, upperRect, lowerRect);
		}

		// This method return the width and height of the arrow drawn in the NumericUpDownEx control
		// It depends on the size of the control
		private void GetArrowDimensions(System.Drawing.Rectangle rc, out int arrowWidth, out int arrowHeight)
		{
			// The glyph size is chosen from half the client height: 6 or less gives a single
			// point, 7-10 gives 3x2, 11-15 gives 5x3, and 16 or more gives 7x4. For example, a
			// height of 24 gives 12, so 5x3.
			arrowWidth = 1;
			arrowHeight = 1;
			int height = rc.Height;
			if ((height / 2 > 6) && (height / 2 < 11))
			{
				arrowWidth = 3;
				arrowHeight = 2;
			}
			else if ((height / 2 >= 11) && (height / 2 < 16))
			{
				arrowWidth = 5;
				arrowHeight = 3;
			}
			else if (height / 2 >= 16)
			{
				arrowWidth = 7;
				arrowHeight = 4;
			}
		}

		// This method draws the arrow in the NumericUpDownEx control
		private void DrawArrows(Graphics g, System.Drawing.Rectangle rc, System.Drawing.Rectangle upArrowRect, System.Drawing.Rectangle downArrowRect)
		{
			// Return the width and height of the arrow
			int arrowWidth, arrowHeight;
			GetArrowDimensions(rc, out arrowWidth, out arrowHeight);
			Color arrowColor = parentControl.ArrowColor;
			if (!parentControl.Enabled)
			{
				// The disabled state is drawn with a dark color
				arrowColor = SystemColors.ControlDark;
			}
			// The same x is used for both points, because both button rectangles always share Left
			// and Width.
			if (arrowWidth == 1 && arrowHeight == 1)
			{
				// Get the middle line of the upper arrow square
				int y = upArrowRect.Top + upArrowRect.Height / 2;

				// Get the middle point of the upper arrow square
				int x = upArrowRect.Left + upArrowRect.Width / 2;
				DrawUtil.DrawPoint(g, arrowColor, x, y);

				// Get the middle line of the lower arrow square
				y = downArrowRect.Top + downArrowRect.Height / 2;
				DrawUtil.DrawPoint(g, arrowColor, x, y);
			}
			else
			{
				using (Brush arrowBrush = new SolidBrush(arrowColor))
				{
					DrawUtil.DrawArrowGlyph(g, upArrowRect, arrowWidth, arrowHeight, ArrowGlyph.Up, arrowBrush);
					// The down glyph is drawn one pixel higher than its button rectangle.
					System.Drawing.Rectangle correctedDownArrowRect = new System.Drawing.Rectangle(downArrowRect.Left,
						downArrowRect.Top - 1, downArrowRect.Width, downArrowRect.Height);
					DrawUtil.DrawArrowGlyph(g, correctedDownArrowRect, arrowWidth, arrowHeight, ArrowGlyph.Down, arrowBrush);
				}
			}
		}

		// Handle the messages of the parentControl and pass it off to the NativeWindow
		internal void PassMsg(ref Message m)
		{
			// Messages passed in here go through the same WndProc, so they get the same painting
			// and pressed-state tracking.
			WndProc(ref m);
		}

		// Update the draw states of the button
		private void OnParentEnabledChanged(object sender, EventArgs e)
		{
			if (parentControl != null)
			{
				// Enabling resets the state to Normal, which clears a Disable set during painting.
				if (parentControl.Enabled) drawState = SharpLibrary.WinControls.DrawState.Normal;
				else drawState = SharpLibrary.WinControls.DrawState.Disable;
				this.Invalidate();
			}
		}
	}
}
