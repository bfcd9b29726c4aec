using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A TextBox with a flat border: drawn in BorderColor when DrawBorder is set, in the
	/// highlight colour while hot or focused, and otherwise in the back colour.
	/// </summary>
	[Designer("SharpLibrary.Designers.TextBoxExDesigner")]
	public class TextBoxEx : TextBox
	{
		#region Events
		/// <summary>
		/// Raised when a TextBoxExProperty changes
		/// </summary>
		[Category("TextBoxEx Events"), Description("Raised when a TextBoxExProperty changes")]
		public event TextExPropertyChangedHandler PropertyChange;
		#endregion

		#region Variables
		private DrawState drawState;
		private bool drawBorder;
		private bool disableHotTracking;
		private Color borderColor = Color.Empty;
		#endregion

		#region Protected methods
		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
			drawState = DrawState.Hot;
			Invalidate();
		}

		/// <summary>
		/// While focused the border stays hot after the mouse leaves; OnLostFocus resets it.
		/// </summary>
		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			if (!ContainsFocus)
			{
				drawState = DrawState.Normal;
				Invalidate();
			}
		}

		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus(e);
			drawState = DrawState.Hot;
			Invalidate();
		}

		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus(e);
			drawState = DrawState.Normal;
			Invalidate();
		}

		/// <summary>
		/// Paints the border after the text. Without scroll bars the box keeps no non-client
		/// frame (WM_NCCALCSIZE does not reach the base), so the border lies on its outer pixels.
		/// </summary>
		protected override void WndProc(ref Message m)
		{
			switch (m.Msg)
			{
				case WindowsAPI.WM_NCCALCSIZE:
					if (ScrollBars == ScrollBars.None)
						return;
					break;
				case WindowsAPI.WM_PAINT:
					base.WndProc(ref m);
					DrawTextBoxBorder();
					return;
			}
			base.WndProc(ref m);
		}

		/// <summary>
		/// Raises the PropertyChange event.
		/// </summary>
		protected virtual void OnPropertyChanged(TextBoxExProperty property)
		{
			if (PropertyChange != null)
				PropertyChange(this, property);

			Invalidate();
		}
		#endregion

		#region Properties
		/// <summary>
		/// The colour of the border that DrawBorder draws; the active caption colour when unset.
		/// </summary>
		[Category("TextBoxEx Properties"), Localizable(true), Description("Color use to the border. The DrawBorder property should be set to true for the border to be drawn")]
		public Color BorderColor
		{
			get { return borderColor == Color.Empty ? SystemColors.ActiveCaption : borderColor; }
			set
			{
				if (borderColor != value)
				{
					borderColor = value;
					OnPropertyChanged(TextBoxExProperty.BorderColor);
				}
			}
		}
		private bool ShouldSerializeBorderColor()
		{
			return borderColor != Color.Empty;
		}

		/// <summary>
		/// Draws a border in BorderColor around the TextBoxEx
		/// </summary>
		[Category("TextBoxEx Properties"), Localizable(true), DefaultValue(false)]
		public bool DrawBorder
		{
			get { return drawBorder; }
			set
			{
				if (drawBorder != value)
				{
					drawBorder = value;
					OnPropertyChanged(TextBoxExProperty.DrawBorder);
				}
			}
		}

		/// <summary>
		/// Keeps the border out of the highlight colour when the mouse is over the box
		/// </summary>
		[Category("TextBoxEx Properties"), Localizable(true), DefaultValue(false)]
		public bool DisableHotTracking
		{
			get { return disableHotTracking; }
			set
			{
				if (disableHotTracking != value)
				{
					disableHotTracking = value;
					OnPropertyChanged(TextBoxExProperty.DisableHotTracking);
				}
			}
		}
		#endregion

		#region Private methods
		/// <summary>
		/// Draws the outer ring in the border colour of the current state and the inner ring in
		/// the back colour, on the window DC.
		/// </summary>
		private void DrawTextBoxBorder()
		{
			Color outerBorderColor = BackColor;
			if (!Enabled)
				outerBorderColor = SystemColors.ControlDark;
			else if (drawState == DrawState.Hot && !disableHotTracking)
				outerBorderColor = SystemColors.Highlight;
			else if (drawBorder)
				outerBorderColor = BorderColor;

			Color innerBorderColor = BackColor;
			if (!Enabled && BackColor == SystemColors.Window)
				innerBorderColor = SystemColors.Control;

			IntPtr hdc = WindowsAPI.GetWindowDC(Handle);
			using (Graphics g = Graphics.FromHdc(hdc))
			{
				using (Pen pen = new Pen(outerBorderColor))
					g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
				using (Pen pen = new Pen(innerBorderColor))
					g.DrawRectangle(pen, 1, 1, Width - 3, Height - 3);
			}
			WindowsAPI.ReleaseDC(Handle, hdc);
		}
		#endregion
	}
}
