using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The edge of its host a ButtonEx is laid out on.
	/// </summary>
	public enum ButtonAlignment
	{
		Left,
		Right
	}

	/// <summary>
	/// The ButtonEx properties that raise PropertyChange when changed.
	/// </summary>
	public enum ButtonExProperty
	{
		Alignment,
		DrawBorder,
		BorderColor,
		DrawRoundedCorners,
		DrawFocusRectangle,
		VisualStyle,
		StateImageList,
		StockImage
	}

	public delegate void ButtonExPropertyChangedEventHandler(ButtonEx buttonEx, ButtonExProperty property);

	/// <summary>
	/// A flat button drawn in the library's visual styles. It shows, by state, the images of its
	/// StateImageList (normal, hot, pressed, disabled at indices 0 to 3), else its StockImage
	/// glyph, and its text. Hosts such as ButtonTextBox place it on one of their edges by
	/// Alignment and fix its bounds, which it takes only while AllowBoundsCore is set.
	/// </summary>
	[ToolboxItem(true), DefaultEvent("Click")]
	public class ButtonEx : Button
	{
		private const double FADED_IMAGE_ALPHA = 0.5;

		#region Events
		[Category("ButtonEx Events"), Description("Raised when a ButtonExProperty changes")]
		public event ButtonExPropertyChangedEventHandler PropertyChange;
		#endregion

		#region Variables
		private DrawState drawState = DrawState.Normal;
		private ButtonAlignment alignment = ButtonAlignment.Right;
		private bool drawBorder = true;
		private bool drawRoundedCorners;
		private bool drawFocusRectangle = true;
		private bool allowBoundsCore = true;
		private Color borderColor = Color.Empty;
		private VisualStyle visualStyle = VisualStyle.Standard;
		private ImageListEx stateImageList;
		private StockImage stockImage = StockImage.None;
		private GradientColor normalGradientColor = new GradientColor();
		private GradientColor pressedGradientColor = new GradientColor();

		/// <summary>
		/// Draws the normal image faded, as buttons hosted inside a text box show it.
		/// </summary>
		internal bool forceFadedImage;

		/// <summary>
		/// False keeps the border hidden until the mouse is over the button.
		/// </summary>
		internal bool drawBorderInNormalMode = true;
		#endregion

		public ButtonEx()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint |
				ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
			normalGradientColor.PropertyChange += new GradientColorPropertyChangedEventHandler(OnGradientColorChanged);
			pressedGradientColor.PropertyChange += new GradientColorPropertyChangedEventHandler(OnGradientColorChanged);
		}

		#region Properties
		[Category("ButtonEx Properties"), DefaultValue(ButtonAlignment.Right), Localizable(true),
		Description("The edge of the hosting control the button is placed on")]
		public ButtonAlignment Alignment
		{
			get { return alignment; }
			set
			{
				if (alignment != value)
				{
					alignment = value;
					OnPropertyChanged(ButtonExProperty.Alignment);
				}
			}
		}

		[Category("ButtonEx Properties"), DefaultValue(true), Localizable(true)]
		public bool DrawBorder
		{
			get { return drawBorder; }
			set
			{
				if (drawBorder != value)
				{
					drawBorder = value;
					OnPropertyChanged(ButtonExProperty.DrawBorder);
				}
			}
		}

		/// <summary>
		/// The border colour in the normal state; the control's dark shade when unset.
		/// </summary>
		[Category("ButtonEx Properties"), Localizable(true)]
		public Color BorderColor
		{
			get { return borderColor == Color.Empty ? SystemColors.ControlDark : borderColor; }
			set
			{
				if (borderColor != value)
				{
					borderColor = value;
					OnPropertyChanged(ButtonExProperty.BorderColor);
				}
			}
		}
		private bool ShouldSerializeBorderColor()
		{
			return borderColor != Color.Empty;
		}

		[Category("ButtonEx Properties"), DefaultValue(false), Localizable(true)]
		public bool DrawRoundedCorners
		{
			get { return drawRoundedCorners; }
			set
			{
				if (drawRoundedCorners != value)
				{
					drawRoundedCorners = value;
					OnPropertyChanged(ButtonExProperty.DrawRoundedCorners);
				}
			}
		}

		[Category("ButtonEx Properties"), DefaultValue(true), Localizable(true)]
		public bool DrawFocusRectangle
		{
			get { return drawFocusRectangle; }
			set
			{
				if (drawFocusRectangle != value)
				{
					drawFocusRectangle = value;
					OnPropertyChanged(ButtonExProperty.DrawFocusRectangle);
				}
			}
		}

		[Category("ButtonEx Properties"), DefaultValue(VisualStyle.Standard), Localizable(true)]
		public VisualStyle VisualStyle
		{
			get { return visualStyle; }
			set
			{
				if (visualStyle != value)
				{
					visualStyle = value;
					OnPropertyChanged(ButtonExProperty.VisualStyle);
				}
			}
		}

		/// <summary>
		/// The images of the normal, hot, pressed and disabled states, at indices 0 to 3. A
		/// state without its own image shows the normal one.
		/// </summary>
		[Category("ButtonEx Properties"), DefaultValue(null), Localizable(true)]
		public ImageListEx StateImageList
		{
			get { return stateImageList; }
			set
			{
				if (stateImageList != value)
				{
					stateImageList = value;
					OnPropertyChanged(ButtonExProperty.StateImageList);
				}
			}
		}

		/// <summary>
		/// A built-in glyph drawn in the fore colour when no StateImageList is set.
		/// </summary>
		[Category("ButtonEx Properties"), DefaultValue(StockImage.None), Localizable(true)]
		public StockImage StockImage
		{
			get { return stockImage; }
			set
			{
				if (stockImage != value)
				{
					stockImage = value;
					OnPropertyChanged(ButtonExProperty.StockImage);
				}
			}
		}

		/// <summary>
		/// The face of the button in the normal state, top to bottom, when both colours are set.
		/// </summary>
		[Category("ButtonEx Properties"), Localizable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public GradientColor NormalGradientColor
		{
			get { return normalGradientColor; }
		}

		/// <summary>
		/// The face of the button while pressed, top to bottom, when both colours are set.
		/// </summary>
		[Category("ButtonEx Properties"), Localizable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public GradientColor PressedGradientColor
		{
			get { return pressedGradientColor; }
		}

		/// <summary>
		/// While false the button keeps its bounds, so that only its host moves or sizes it.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool AllowBoundsCore
		{
			get { return allowBoundsCore; }
			set { allowBoundsCore = value; }
		}
		#endregion

		#region Public methods
		/// <summary>
		/// Keeps the button from taking the focus, so typing stays in the control that hosts it.
		/// </summary>
		public void DisallowSelectable()
		{
			SetStyle(ControlStyles.Selectable, false);
		}
		#endregion

		#region Overrides
		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
		{
			if (allowBoundsCore)
				base.SetBoundsCore(x, y, width, height, specified);
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
			SetDrawState(DrawState.Hot);
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			SetDrawState(DrawState.Normal);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Button == MouseButtons.Left)
				SetDrawState(DrawState.Pressed);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			SetDrawState(ClientRectangle.Contains(e.X, e.Y) ? DrawState.Hot : DrawState.Normal);
		}

		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged(e);
			drawState = DrawState.Normal;
			Invalidate();
		}

		/// <summary>
		/// Paints the whole button: face, image or glyph, text, border and focus rectangle.
		/// </summary>
		protected override void OnPaint(PaintEventArgs pe)
		{
			Graphics g = pe.Graphics;
			Rectangle rect = ClientRectangle;
			DrawState state = Enabled ? drawState : DrawState.Disable;

			Color faceColor = DrawFace(g, rect, state);
			Rectangle textRect = DrawImage(g, rect, state);
			if (Text.Length > 0)
			{
				TextRenderer.DrawText(g, Text, Font, textRect, Enabled ? ForeColor : SystemColors.GrayText,
					TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine | TextFormatFlags.EndEllipsis);
			}

			if (drawBorder && (state != DrawState.Normal || drawBorderInNormalMode))
				DrawButtonBorder(g, rect, state, faceColor);

			if (Focused && drawFocusRectangle && ShowFocusCues)
			{
				Rectangle focusRect = rect;
				focusRect.Inflate(-3, -3);
				ControlPaint.DrawFocusRectangle(g, focusRect);
			}
		}

		/// <summary>
		/// Raises PropertyChange and repaints.
		/// </summary>
		protected virtual void OnPropertyChanged(ButtonExProperty property)
		{
			if (PropertyChange != null)
				PropertyChange(this, property);
			Invalidate();
		}
		#endregion

		#region Private methods
		private void OnGradientColorChanged(GradientColor gradientColor, GradientColorProperty property)
		{
			Invalidate();
		}

		private void SetDrawState(DrawState state)
		{
			if (drawState != state)
			{
				drawState = state;
				Invalidate();
			}
		}

		/// <summary>
		/// Fills the face in the colours of the visual style and state; returns the fill colour.
		/// </summary>
		private Color DrawFace(Graphics g, Rectangle rect, DrawState state)
		{
			if (visualStyle == VisualStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled())
			{
				PushButtonState pushState = state == DrawState.Hot ? PushButtonState.Hot :
					state == DrawState.Pressed ? PushButtonState.Pressed :
					state == DrawState.Disable ? PushButtonState.Disabled : PushButtonState.Normal;
				ButtonRenderer.DrawButton(g, rect, pushState);
				return BackColor;
			}

			Color faceColor = BackColor;
			if (state == DrawState.Hot)
				faceColor = ColorUtil.VSNetSelectionColor;
			else if (state == DrawState.Pressed)
				faceColor = ColorUtil.VSNetPressedColor;

			GradientColor gradient = state == DrawState.Normal ? normalGradientColor : state == DrawState.Pressed ? pressedGradientColor : null;
			if (gradient != null && gradient.Start != Color.Empty && gradient.End != Color.Empty && rect.Height > 0)
			{
				using (Brush brush = new LinearGradientBrush(rect, gradient.Start, gradient.End, LinearGradientMode.Vertical))
					g.FillRectangle(brush, rect);
				return gradient.End;
			}
			using (Brush brush = new SolidBrush(faceColor))
				g.FillRectangle(brush, rect);

			if (visualStyle == VisualStyle.Office2003 && (state == DrawState.Hot || state == DrawState.Pressed))
				DrawUtil.DrawOffice2003GradientBackground(g, rect, LinearGradientMode.Vertical,
					state == DrawState.Hot ? ButtonState.Flat : ButtonState.Pushed);
			return faceColor;
		}

		/// <summary>
		/// Draws the state image, or else the stock glyph, and returns the room left for the
		/// text: to the right of an image, or the whole button.
		/// </summary>
		private Rectangle DrawImage(Graphics g, Rectangle rect, DrawState state)
		{
			if (stateImageList != null && stateImageList.Count > 0)
			{
				int index = (int)state < stateImageList.Count ? (int)state : 0;
				Size size = stateImageList.ImageSize;
				int x = Text.Length > 0 ? rect.Left + 2 : rect.Left + (rect.Width - size.Width) / 2;
				int y = rect.Top + (rect.Height - size.Height) / 2;

				if (state == DrawState.Disable && index == 0)
				{
					DrawUtil.DrawImageDisabled(g, stateImageList.GetImage(0), x, y, size.Width, size.Height);
				}
				else if (state == DrawState.Normal && forceFadedImage)
				{
					using (Image image = new Bitmap(stateImageList.GetImage(index), size))
						DrawUtil.DrawFadedImage(g, image, x, y, FADED_IMAGE_ALPHA);
				}
				else
				{
					stateImageList.DrawImage(g, x, y, index);
				}
				return Rectangle.FromLTRB(x + size.Width + 2, rect.Top, rect.Right, rect.Bottom);
			}

			if (stockImage != StockImage.None)
			{
				Color color = state == DrawState.Disable ? SystemColors.ControlDark : ForeColor;
				DrawStockImage(g, rect, color);
			}
			return rect;
		}

		/// <summary>
		/// The glyphs fit a 7 by 7 square at the centre of the button.
		/// </summary>
		private void DrawStockImage(Graphics g, Rectangle rect, Color color)
		{
			int cx = rect.Left + rect.Width / 2;
			int cy = rect.Top + rect.Height / 2;
			using (Brush brush = new SolidBrush(color))
			using (Pen pen = new Pen(color))
			{
				switch (stockImage)
				{
					case StockImage.ArrowDown:
						DrawUtil.DrawArrowGlyph(g, rect, 7, 4, ArrowGlyph.Down, brush);
						break;
					case StockImage.ArrowUp:
						DrawUtil.DrawArrowGlyph(g, rect, 7, 4, ArrowGlyph.Up, brush);
						break;
					case StockImage.ArrowLeft:
						for (int i = 0; i < 4; i++)
							g.FillRectangle(brush, cx - 2 + i, cy - i, 1, 2 * i + 1);
						break;
					case StockImage.ArrowRight:
						for (int i = 0; i < 4; i++)
							g.FillRectangle(brush, cx + 1 - i, cy - i, 1, 2 * i + 1);
						break;
					case StockImage.Close:
						for (int i = 0; i < 2; i++)
						{
							g.DrawLine(pen, cx - 3 + i, cy - 3, cx + 2 + i, cy + 3);
							g.DrawLine(pen, cx + 2 + i, cy - 3, cx - 3 + i, cy + 3);
						}
						break;
					case StockImage.Ellipse:
						for (int i = -1; i <= 1; i++)
							g.FillRectangle(brush, cx + 3 * i - 1, cy + 1, 2, 2);
						break;
					case StockImage.Check:
						g.DrawLines(pen, new Point[] { new Point(cx - 3, cy), new Point(cx - 1, cy + 2), new Point(cx + 3, cy - 2) });
						g.DrawLines(pen, new Point[] { new Point(cx - 3, cy + 1), new Point(cx - 1, cy + 3), new Point(cx + 3, cy - 1) });
						break;
					case StockImage.Plus:
						g.FillRectangle(brush, cx - 3, cy, 7, 1);
						g.FillRectangle(brush, cx, cy - 3, 1, 7);
						break;
					case StockImage.Minus:
						g.FillRectangle(brush, cx - 3, cy, 7, 1);
						break;
				}
			}
		}

		/// <summary>
		/// BorderColor when normal, the highlight colour when hot or pressed, a grey frame when
		/// disabled; rounded corners take the parent's back colour.
		/// </summary>
		private void DrawButtonBorder(Graphics g, Rectangle rect, DrawState state, Color faceColor)
		{
			Color color = BorderColor;
			if (state == DrawState.Disable)
				color = SystemColors.ControlDark;
			else if (state != DrawState.Normal)
				color = visualStyle == VisualStyle.Office2003 ? ColorUtil.Office2003DarkGripper : SystemColors.Highlight;

			if (drawRoundedCorners)
			{
				Color parentColor = Parent != null ? Parent.BackColor : BackColor;
				DrawUtil.DrawRoundedControlBorders(this, g, parentColor, color, faceColor, 2);
			}
			else
			{
				using (Pen pen = new Pen(color))
					g.DrawRectangle(pen, rect.Left, rect.Top, rect.Width - 1, rect.Height - 1);
			}
		}
		#endregion
	}
}
