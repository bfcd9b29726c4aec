using System;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.Designers;
using System.ComponentModel;
using System.ComponentModel.Design;
using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A RichTextBox with a flat border that changes color on mouse over.
	/// </summary>
	[Designer(typeof(RichTextBoxExDesigner))]
	public class RichTextBoxEx : System.Windows.Forms.RichTextBox
	{
		#region Events
		/// <summary>
		/// Raised when a RichTextBoxExProperty changes
		/// </summary>
		[Category("RichTextBoxEx Events"), Description("Raised when a RichTextBoxExProperty changes")]
		public event RichTextBoxExPropertyChangedHandler PropertyChange;
		#endregion
		#region Variables
		private DrawState drawState;			

		private bool drawFlat = true;
		private bool disableHotTrackingWhenReadOnly;
		private bool drawBorder;

		private Color borderColor = Color.Empty;
		private Color hotTrackingBorderColor = Color.Empty;

		private bool disableHotTracking;
		private bool drawRoundedCorners;
		#endregion

		#region Constructors
		/// <summary>
		/// Default Constructor
		/// </summary>
		public RichTextBoxEx()
		{
			// Fixed3D reserves the two-pixel non-client frame that DrawTextBoxBorder paints over
			// with its outer and inner rectangles.
			BorderStyle = BorderStyle.Fixed3D;
		}

		#endregion

		#region Protected methods
		/// <summary>
		/// Raises the MouseEnter event.
		/// </summary>
		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter (e);

			drawState = DrawState.Hot;
			Invalidate();
		}

		/// <summary>
		/// Raises the MouseLeave event.
		/// </summary>
		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave (e);

			// While focused the border stays hot after the mouse leaves; OnLostFocus resets it.
			if(!ContainsFocus)
			{
				drawState = DrawState.Normal;
				Invalidate();
			}
		}

		/// <summary>
		/// Raises the GotFocus event.
		/// </summary>
		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus (e);

			drawState = DrawState.Hot;
			Invalidate();
		}

		/// <summary>
		/// Raises the LostFocus event.
		/// </summary>
		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus (e);

			drawState = DrawState.Normal;
			Invalidate();
		}
		
		/// <summary>
		/// Overridden WndProc that allows drawing of the flat borders.
		/// </summary>
		protected override void WndProc(ref Message m)
		{
			// Messages are dropped entirely when the window object is invalid, including base
			// handling.
			if(!DrawUtil.IsValidWindowObject(this))
			{
				return;
			}

			if(drawFlat == false)
			{
				base.WndProc (ref m);
				return;
			}

			// The name is inverted: true means pass the message to base, false means it was
			// handled or swallowed.
			bool skipMessage = true;
			switch (m.Msg)
			{
				case (int)WindowsAPI.WM_PAINT:
				{
					// The border is painted after base painting so the client paint does not cover
					// it.
					base.WndProc (ref m);
					DrawTextBoxBorder();
					skipMessage = false;
					break;
				}
				case (int)WindowsAPI.WM_NCCALCSIZE:
				{
					// For a single-line box with no scroll bars, WM_NCCALCSIZE never reaches base.
					if(ScrollBars == RichTextBoxScrollBars.None && !Multiline)
    					skipMessage = false;
					break;
				}
			}

			if(skipMessage)
			{
				base.WndProc(ref m);
			}
		}

		/// <summary>
		/// Raises the PropertyChange event.
		/// </summary>
		protected virtual void OnPropertyChanged(RichTextBoxExProperty property)
		{
			if(PropertyChange != null)
			{
				PropertyChange(this, property);
			}

			Invalidate();
		}
		#endregion

		#region Properties
		/// <summary>
		/// Draws the border with rounded corners.
		/// </summary>
        [DefaultValue( false ), Localizable(true), Category("RichTextBoxEx Properties")]
		public bool DrawRoundedCorners
		{
			get{ return drawRoundedCorners; }
			
			set
			{
				if(drawRoundedCorners != value)
				{
					drawRoundedCorners = value;
					OnPropertyChanged(RichTextBoxExProperty.DrawRoundedCorners);
				}
			}
		}

		/// <summary>
		/// Returns the color used to draw the border.  If no border color has been set
		/// it uses the Highlight color.
		/// </summary>
        [Localizable(true), Category("RichTextBoxEx Properties"), Description("Color to be used when drawing the highlighting border for the control")]
		public Color HotTrackingBorderColor
		{
			get
			{
				if(hotTrackingBorderColor == Color.Empty)
				{
					return SystemColors.Highlight;
				}
				else
				{
					return hotTrackingBorderColor;
				}
			}
			
			set
			{
				if(hotTrackingBorderColor != value)
				{
					hotTrackingBorderColor = value;
					OnPropertyChanged(RichTextBoxExProperty.HotTrackingBorderColor);
				}
			}
		}
		private bool ShouldSerializeHotTrackingBorderColor()
		{
			return(hotTrackingBorderColor != Color.Empty);
		}
		private void ResetHotTrackingBorderColor()
		{
			HotTrackingBorderColor = Color.Empty;
		}

		/// <summary>
		/// Disables the hot border color
		/// </summary>
		[Category("RichTextBoxEx Properties"), Localizable(true), DefaultValue(false)]
		public bool DisableHotTracking
		{
			get
			{
				return disableHotTracking;
			}
			set
			{
				if(disableHotTracking != value)
				{
					disableHotTracking = value;
					OnPropertyChanged(RichTextBoxExProperty.DisableHotTracking);
				}
			}
		}

		/// <summary>
		/// Use to set the border color
		/// </summary>
		[Description("Color use to the border. The DrawBorder property should be set to true for the border to be drawn"), Category("RichTextBoxEx Properties"), Localizable(true)]
		public Color BorderColor
		{
			get
			{
				if(borderColor == Color.Empty)
				{
					return System.Drawing.SystemColors.ActiveCaption;
				}
				else
				{
					return borderColor;
				}
			}
			
			set
			{
				if(borderColor != value)
				{
					borderColor = value;
					OnPropertyChanged(RichTextBoxExProperty.BorderColor);
				}
			}
		}
		private bool ShouldSerializeBorderColor()
		{
			return(borderColor != Color.Empty);
		}
		private void ResetBorderColor()
		{
			BorderColor = Color.Empty;
		}

		/// <summary>
		/// Draws a border around the RichTextBoxEx
		/// </summary>
		[Category("RichTextBoxEx Properties"), Localizable(true), DefaultValue(false)]
		public bool DrawBorder
		{
			get
			{
				return drawBorder;
			}
			set
			{
				if(drawBorder != value)
				{
					drawBorder = value;
					OnPropertyChanged(RichTextBoxExProperty.DrawBorder);
				}
			}
		}

		/// <summary>
		/// If the DisableHotTracking property is not set to true, and if the DisableHotTrackingWhenReadOnly property is set to true this
		/// property determines whether or not the border should still light up when hottracked. If this property is true then hottracking 
		/// will be disabled when the RichTextBox is setup in readonly mode
		/// </summary>
        [DefaultValue(false), Localizable(true), Category("RichTextBoxEx Properties")]
		public bool DisableHotTrackingWhenReadOnly
		{
			get{ return disableHotTrackingWhenReadOnly; }
			
			set
			{
				if(disableHotTrackingWhenReadOnly != value)
				{
					disableHotTrackingWhenReadOnly = value;
					OnPropertyChanged(RichTextBoxExProperty.DisableHotTrackingWhenReadOnly);
				}
			}
		}

		/// <summary>
		/// Changes the textbox so that we can now draw our own borders.
		/// When set to false, the <see cref="TextBoxEx"/> will revert to the style set by the BorderStyle property. You 
		/// must also make sure the corresponding setting of BorderStyle is correct.
		/// </summary>
		[Category("RichTextBoxEx Properties"), Localizable(true), DefaultValue(true) ]
		public bool DrawFlat
		{
			get{ return drawFlat; }
			
			set
			{
				if(drawFlat != value)
				{
					drawFlat = value;
					// The handle is recreated so the non-client area is recalculated for the new
					// DrawFlat mode.
					RecreateHandle();
					
					OnPropertyChanged(RichTextBoxExProperty.DrawFlat);
				}
			}
		}

		/// <summary>
		/// <para>BorderStyle is hidden by this class. Use it at your own risk.</para>
		/// Indicates the border style for the control.(NOTE: BorderStyle value is Fixed3D by default. Only Fixed3D
		/// is accepted when you set this property. The actual border style is maintained in the
		/// DrawFlat property.)
		/// </summary>
		[Browsable(false)]
		public BorderStyle BorderStyle
		{
			get
			{
				return base.BorderStyle;
			}
			set
			{
				// Any other style is silently ignored, because the flat border drawing relies on
				// the Fixed3D frame.
				if(value == BorderStyle.Fixed3D)
					base.BorderStyle = value;
			}
		}
		#endregion

		#region Private/Internal methods
		private void DrawTextBoxBorder()
		{
			Rectangle borderRectangle = new Rectangle(0, 0, this.Size.Width, this.Size.Height);

			Color outerBorderColor = Color.Empty;
			
			if(!Enabled)
			{
				outerBorderColor = SystemColors.ControlDark;
			}
			else if(drawState == DrawState.Hot)
			{
				if(disableHotTracking)
				{
					outerBorderColor = this.BackColor;
					if(drawBorder)
					{
						outerBorderColor = BorderColor;
					}
				}
				else
				{
					outerBorderColor = HotTrackingBorderColor;					
					if(disableHotTrackingWhenReadOnly && ReadOnly)
					{
						outerBorderColor = this.BackColor;
					}
				}
			}
			else if(drawState == DrawState.Normal)
			{
				outerBorderColor = this.BackColor;
				// BorderColor never returns Empty, so this depends only on drawBorder.
				if(drawBorder && BorderColor != Color.Empty)
				{
					outerBorderColor = BorderColor;
				}
			}
			
			// With DrawBorder set, every enabled non-hot state uses BorderColor, overriding the
			// branches above.
			if(drawBorder && drawFlat && drawState != DrawState.Hot && Enabled)
			{
				outerBorderColor = BorderColor;
			}
			
			Color innerBorderColor = Color.Empty;
			if(!Enabled)
			{
				// A disabled control with the default window background gets an inner frame in the
				// Control color, matching the usual disabled appearance.
				if(BackColor == SystemColors.Window)
				{
					innerBorderColor = SystemColors.Control;
				}
				else
				{
					innerBorderColor = BackColor;
				}
			}
			else
			{
				innerBorderColor = BackColor;
			}

			if (drawRoundedCorners)
			{
				Color backgroundColor = SystemColors.Control;
				// Find a parent which has a defined back color
				if (this.Parent != null)
				{
					Control control = this.Parent;
					// Transparent parents are skipped so the rounded corners blend with the first
					// ancestor that has a real color, or with the topmost parent's color.
					while (control.BackColor == Color.Transparent && control.Parent != null)
						control = control.Parent;
					backgroundColor = control.BackColor;
				}

				DrawUtil.DrawRoundedControlBorders(this, null, backgroundColor, outerBorderColor, innerBorderColor, 2);
			}
			else
			{
				RECT borderRect = ConversionUtil.RECTFromRectangle(borderRectangle);
            
				// The window DC covers the non-client area, where the two one-pixel frames are
				// drawn. GDI brushes are deleted and the DC released on every call.
				IntPtr hdc = WindowsAPI.GetWindowDC(Handle);
				IntPtr brush = WindowsAPI.CreateSolidBrush(ColorUtil.GetCOLORREF(outerBorderColor));
				WindowsAPI.FrameRect(hdc, ref borderRect, brush);
				WindowsAPI.DeleteObject(brush);
            
				// The inner frame is inset one pixel on each side. For a 100x20 control, the outer
				// frame is 0,0-100,20 and the inner frame is 1,1-99,19.
				borderRect.left = 1;
				borderRect.top = 1;
				borderRect.right = borderRect.right - 1;
				borderRect.bottom = borderRect.bottom - 1;
            
				brush = WindowsAPI.CreateSolidBrush(ColorUtil.GetCOLORREF(innerBorderColor));
				WindowsAPI.FrameRect(hdc, ref borderRect, brush);
				WindowsAPI.DeleteObject(brush);
            
				WindowsAPI.ReleaseDC(Handle, hdc);
			}
		}		

		/// <summary>
		/// Lets other code in this assembly push messages through this WndProc, including the flat
		/// border handling.
		/// </summary>
		internal void PassMsg(ref Message m)
		{
			WndProc(ref m);
		}

		#endregion
	}
}
