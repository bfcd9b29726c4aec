/*
 * A colour field whose state is the Color property: the text box shows its name or #RRGGBB, the
 * painted swatch shows the colour, and one ColorPickerDropDown made with the control offers
 * custom, web and system colours. Typed text is committed on Enter or on leaving the text box; a
 * pick in the drop-down comes back through its ColorChanged event and sets Color. The drawState
 * field, moved by mouse, focus and the drop-down, sets the arrow's look and the border colour, and
 * each look setter calls Repaint.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A colour field: a swatch and the name of Color, typed into its text box or chosen from
	/// the drop-down its arrow button opens (custom, web and system colours). The arrow and the
	/// border are drawn in the colours given for each state; ColorChanged tells a new colour.
	/// </summary>
	[ToolboxItem(true), DefaultEvent("ColorChanged")]
	public class ColorPicker : ControlEx
	{
		/// <summary>
		/// Width of the painted swatch; OnLayout starts the text box just right of it and OnPaint
		/// draws it, so both must agree.
		/// </summary>
		private const int SWATCH_WIDTH = 20;

		private TextBox colorTextBox = new TextBox();
		private ArrowButton arrowButton;
		internal ColorPickerDropDown colorDropDown;
		private ColorPickerEditCtrlHook editHook;
		internal IntPtr hTheme = IntPtr.Zero;

		/// <summary>
		/// Keeps the arrow pressed while the drop-down is open, with hot tracking off.
		/// </summary>
		internal bool forcePressedState;

		/// <summary>
		/// Starts as black, which the constructor's ShowColor puts into the text box as "Black".
		/// </summary>
		private Color color = Color.Black;
		private DrawState drawState = DrawState.Normal;
		private VisualStyle visualStyle = VisualStyle.Standard;
		private bool fixedBorder;
		private bool drawRoundedCorners;
		private bool disableHotTracking;
		private bool drawArrowHighlightedOnFixedBorder;
		private Color customBorderColor = Color.Empty;
		private Color normalColor = SystemColors.Control;
		private Color selectedColor = ColorUtil.VSNetSelectionColor;
		private Color pressedColor = ColorUtil.VSNetPressedColor;
		private Color hotBorderColor = SystemColors.Highlight;
		private Color arrowColor = SystemColors.ControlText;
		private Color disableColor = SystemColors.Control;
		private Color disableBorderColor = SystemColors.ControlDark;
		private Color disableArrowColor = SystemColors.ControlDark;
		private Color disableTextColor = SystemColors.GrayText;

		[Category("ColorPicker Events"), Description("Raised when the colour changes")]
		public event EventHandler ColorChanged;

		public ColorPicker()
		{
			// The whole face is painted in OnPaint, double-buffered and redrawn on every resize,
			// since the border depends on the full size.
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
			BackColor = SystemColors.Window;

			// The text box has no border of its own; the picker draws the one border around
			// swatch, text and arrow.
			colorTextBox.BorderStyle = BorderStyle.None;
			colorTextBox.Leave += new EventHandler(OnTextBoxLeave);
			colorTextBox.KeyDown += new KeyEventHandler(OnTextBoxKeyDown);
			// Both focus events repaint, because OnPaint uses the hot border colour whenever the
			// picker contains the focus.
			colorTextBox.GotFocus += new EventHandler(OnFocusChanged);
			colorTextBox.LostFocus += new EventHandler(OnFocusChanged);
			Controls.Add(colorTextBox);

			// Created after the text box is added. Adding a control can run OnLayout, which has to
			// check that arrowButton exists.
			arrowButton = new ArrowButton(this);
			arrowButton.Image = CreateArrowImage();
			Controls.Add(arrowButton);

			// The drop-down is made once and kept hidden between uses; Dispose frees it, as it is
			// a separate form and not a child control.
			colorDropDown = new ColorPickerDropDown();
			colorDropDown.ColorChanged += new EventHandler<ColorChangedArgs>(OnDropDownColorChanged);
			colorDropDown.VisibleChanged += new EventHandler(OnDropDownVisibleChanged);

			// The hook is only attached to the text box window once the handle exists, in
			// OnHandleCreated.
			editHook = new ColorPickerEditCtrlHook(this);
			// The text box's preferred height plus 6 leaves 3 pixels above and below it, with the
			// default width 150.
			Size = new Size(150, colorTextBox.PreferredHeight + 6);
			ShowColor();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
				colorDropDown.Dispose();
			base.Dispose(disposing);
		}

		#region Properties
		/// <summary>
		/// The colour chosen.
		/// </summary>
		[Category("ColorPicker Properties"), Localizable(true)]
		public Color Color
		{
			get { return color; }
			set
			{
				// Raises ColorChanged only for a real change, so setting the same colour again,
				// for example after a failed entry, notifies nobody.
				if (color != value)
				{
					color = value;
					ShowColor();
					if (ColorChanged != null)
						ColorChanged(this, EventArgs.Empty);
				}
			}
		}

		[Category("ColorPicker Properties"), DefaultValue(VisualStyle.Standard), Localizable(true)]
		public VisualStyle VisualStyle
		{
			get { return visualStyle; }
			set { visualStyle = value; Repaint(); }
		}

		/// <summary>
		/// Keeps the border drawn in CustomBorderColor when the picker is not hot.
		/// </summary>
		[Category("ColorPicker Properties"), DefaultValue(false), Localizable(true)]
		public bool FixedBorder
		{
			get { return fixedBorder; }
			set { fixedBorder = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), DefaultValue(false), Localizable(true)]
		public bool DrawRoundedCorners
		{
			get { return drawRoundedCorners; }
			set { drawRoundedCorners = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), DefaultValue(false), Localizable(true)]
		public bool DisableHotTracking
		{
			get { return disableHotTracking; }
			set { disableHotTracking = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), DefaultValue(false), Localizable(true)]
		public bool DrawArrowHighlightedOnFixedBorder
		{
			get { return drawArrowHighlightedOnFixedBorder; }
			set { drawArrowHighlightedOnFixedBorder = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), Localizable(true)]
		public Color CustomBorderColor
		{
			get { return customBorderColor; }
			set { customBorderColor = value; Repaint(); }
		}

		/// <summary>
		/// The arrow's face in the normal state.
		/// </summary>
		[Category("ColorPicker Properties"), Localizable(true)]
		public Color NormalColor
		{
			get { return normalColor; }
			set { normalColor = value; Repaint(); }
		}

		/// <summary>
		/// The arrow's face while the mouse is over it.
		/// </summary>
		[Category("ColorPicker Properties"), Localizable(true)]
		public Color SelectedColor
		{
			get { return selectedColor; }
			set { selectedColor = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), Localizable(true)]
		public Color PressedColor
		{
			get { return pressedColor; }
			set { pressedColor = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), Localizable(true)]
		public Color HotBorderColor
		{
			get { return hotBorderColor; }
			set { hotBorderColor = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), Localizable(true)]
		public Color ArrowColor
		{
			get { return arrowColor; }
			set { arrowColor = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), Localizable(true)]
		public Color DisableColor
		{
			get { return disableColor; }
			set { disableColor = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), Localizable(true)]
		public Color DisableBorderColor
		{
			get { return disableBorderColor; }
			set { disableBorderColor = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), Localizable(true)]
		public Color DisableArrowColor
		{
			get { return disableArrowColor; }
			set { disableArrowColor = value; Repaint(); }
		}

		[Category("ColorPicker Properties"), Localizable(true)]
		public Color DisableTextColor
		{
			get { return disableTextColor; }
			set { disableTextColor = value; Repaint(); }
		}

		/// <summary>
		/// The text box that shows the colour's name.
		/// </summary>
		[Browsable(false)]
		public TextBox ColorTextBox
		{
			get { return colorTextBox; }
		}

		internal ColorPickerDropDown ColorPickerDropDown
		{
			get { return colorDropDown; }
		}

		internal bool ColorPickerHasFocus
		{
			get { return ContainsFocus; }
		}

		/// <summary>
		/// The look of the arrow and the border; it stays pressed while the drop-down is open.
		/// </summary>
		internal DrawState DrawState
		{
			get { return drawState; }
			set
			{
				// While the drop-down is open only Pressed is taken, so mouse enter or leave
				// cannot unpress the arrow. With DisableHotTracking set, Hot becomes Normal unless
				// the picker has the focus. Repaint runs only when the stored state changes.
				if (colorDropDown.Visible && value != DrawState.Pressed)
					return;
				if (disableHotTracking && value == DrawState.Hot && !ContainsFocus)
					value = DrawState.Normal;
				if (drawState != value)
				{
					drawState = value;
					Repaint();
				}
			}
		}
		#endregion

		#region Drop-down
		/// <summary>
		/// Opens the drop-down below the picker, or closes it when it is open.
		/// </summary>
		internal void OnArrowButtonDown(object sender, EventArgs e)
		{
			// A second press while open closes the drop-down, so the arrow toggles it.
			if (colorDropDown.Visible)
			{
				colorDropDown.Hide();
				return;
			}
			// Passes the screen point of the picker's bottom-left corner and the drop-down's size
			// to DrawUtil.GetSafeDisplayPoint, which gives the drop-down's location.
			colorDropDown.Location = DrawUtil.GetSafeDisplayPoint(this, colorDropDown.Size, PointToScreen(new Point(0, Height)));
			colorDropDown.Show();
			// Set after Show: Pressed is the one state the DrawState setter takes while the
			// drop-down is visible.
			DrawState = DrawState.Pressed;
		}

		private void OnDropDownColorChanged(object sender, ColorChangedArgs e)
		{
			// The colour is set before hiding, so ColorChanged has fired by the time the
			// visibility handler resets the arrow.
			Color = e.NewColor;
			colorDropDown.Hide();
		}

		private void OnDropDownVisibleChanged(object sender, EventArgs e)
		{
			if (!colorDropDown.Visible)
			{
				forcePressedState = false;
				// Writes the field directly rather than through DrawState, so the arrow leaves
				// Pressed and repaints even if the setter would see no change. It becomes Hot if
				// the pointer is still over the picker, else Normal.
				drawState = ClientRectangle.Contains(PointToClient(Control.MousePosition)) ? DrawState.Hot : DrawState.Normal;
				Repaint();
			}
		}
		#endregion

		#region Overrides
		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated(e);
			// The text box handle is read after base.OnHandleCreated, when the picker's own window
			// exists; reading Handle creates it if needed.
			editHook.AssignHandle(colorTextBox.Handle);
		}

		protected override void OnHandleDestroyed(EventArgs e)
		{
			// Released before the base call, while the text box window still exists.
			editHook.ReleaseHandle();
			base.OnHandleDestroyed(e);
		}

		protected override void OnLayout(LayoutEventArgs levent)
		{
			base.OnLayout(levent);
			// OnLayout can run from Controls.Add in the constructor before arrowButton is made.
			if (arrowButton == null)
				return;
			// The arrow is as wide as a vertical scroll bar. For example, with Width 150, Height
			// 26 and a bar width of 17, the arrow sits at x 132, 17 by 24, and the text box at x
			// 26 gets width 132 - 20 - 8 = 104. Math.Max keeps that width from going negative on a
			// narrow picker.
			int arrowWidth = SystemInformation.VerticalScrollBarWidth;
			arrowButton.Bounds = new Rectangle(Width - arrowWidth - 1, 1, arrowWidth, Height - 2);
			int textHeight = colorTextBox.PreferredHeight;
			colorTextBox.Bounds = new Rectangle(SWATCH_WIDTH + 6, (Height - textHeight) / 2, Math.Max(0, arrowButton.Left - SWATCH_WIDTH - 8), textHeight);
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
			DrawState = DrawState.Hot;
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			// Mouse leave also fires when the pointer moves onto the text box or the arrow, so the
			// state drops to Normal only if the pointer has really left and the picker has no
			// focus.
			if (!ClientRectangle.Contains(PointToClient(Control.MousePosition)) && !ContainsFocus)
				DrawState = DrawState.Normal;
		}

		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged(e);
			// Set directly so Disable or Normal applies even while the drop-down is open, where
			// the setter would refuse it.
			drawState = Enabled ? DrawState.Normal : DrawState.Disable;
			Repaint();
		}

		/// <summary>
		/// The swatch of the colour and the border: hot, focused or fixed in their colours.
		/// </summary>
		protected override void OnPaint(PaintEventArgs pe)
		{
			Graphics g = pe.Graphics;
			g.Clear(Enabled ? BackColor : disableColor);

			// The swatch is inset 3 pixels and its height is Height - 7, leaving room for the
			// 1-pixel outer border.
			Rectangle swatch = new Rectangle(3, 3, SWATCH_WIDTH, Height - 7);
			using (Brush brush = new SolidBrush(color))
				g.FillRectangle(brush, swatch);
			using (Pen pen = new Pen(Enabled ? SystemColors.ControlText : disableBorderColor))
				g.DrawRectangle(pen, swatch);

			// Border priority: disabled colour first, then the hot colour for any non-Normal state
			// or focus, then the fixed colour (ControlDark when CustomBorderColor is Empty).
			// Otherwise the border takes the back colour and does not show.
			Color borderColor = BackColor;
			if (!Enabled)
				borderColor = disableBorderColor;
			else if (drawState != DrawState.Normal || ContainsFocus)
				borderColor = hotBorderColor;
			else if (fixedBorder)
				borderColor = customBorderColor == Color.Empty ? SystemColors.ControlDark : customBorderColor;
			using (Pen pen = new Pen(borderColor))
				g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
		}
		#endregion

		#region Private methods
		private void Repaint()
		{
			// When disabled the arrow always gets Disable, whatever drawState holds.
			arrowButton.DrawState = Enabled ? drawState : DrawState.Disable;
			arrowButton.Invalidate();
			Invalidate();
		}

		private void ShowColor()
		{
			// Named colours show their name. Others show # and six hex digits of RGB, with alpha
			// masked off; for example Color.FromArgb(255, 128, 0) shows "#FF8000".
			colorTextBox.Text = color.IsNamedColor ? color.Name : "#" + (color.ToArgb() & 0xFFFFFF).ToString("X6");
			Invalidate();
		}

		/// <summary>
		/// A typed colour name, or #RRGGBB, becomes the colour; anything else shows the colour
		/// again.
		/// </summary>
		private void TakeTypedColor()
		{
			string text = colorTextBox.Text.Trim();
			// A known name gives a known colour. Any other text gives a colour that is not known,
			// which then must pass the # check below.
			Color typed = Color.FromName(text);
			// Only # plus exactly six characters is tried as hex, so "#FFF" is rejected.
			// Color.FromArgb(int) on a value such as 0xFF8000 has alpha 0, so alpha is forced to
			// 255.
			if (!typed.IsKnownColor && text.StartsWith("#") && text.Length == 7)
			{
				int rgb;
				if (int.TryParse(text.Substring(1), System.Globalization.NumberStyles.HexNumber, null, out rgb))
					typed = Color.FromArgb(255, Color.FromArgb(rgb));
			}
			// Hex text that failed to parse keeps the FromName result, whose alpha is not 255, so
			// it is rejected. In every case ShowColor rewrites the text from the current colour,
			// which undoes rejected input and normalises accepted input.
			if (typed.IsKnownColor || typed.A == 255 && text.StartsWith("#"))
				Color = typed;
			ShowColor();
		}

		private void OnTextBoxLeave(object sender, EventArgs e)
		{
			TakeTypedColor();
		}

		private void OnTextBoxKeyDown(object sender, KeyEventArgs e)
		{
			// F4 and Alt+Down toggle the drop-down exactly as the arrow does.
			if (e.KeyCode == Keys.Enter)
				TakeTypedColor();
			else if (e.KeyCode == Keys.F4 || (e.Alt && e.KeyCode == Keys.Down))
				OnArrowButtonDown(this, EventArgs.Empty);
		}

		private void OnFocusChanged(object sender, EventArgs e)
		{
			Repaint();
		}

		/// <summary>
		/// The black arrow the button draws in its arrow colour.
		/// </summary>
		private static Bitmap CreateArrowImage()
		{
			// A 7 by 4 image holding only the glyph, drawn in black.
			Bitmap image = new Bitmap(7, 4);
			using (Graphics g = Graphics.FromImage(image))
				DrawUtil.DrawArrowGlyph(g, new Rectangle(0, 0, 7, 4), 7, 4, ArrowGlyph.Down, Brushes.Black);
			return image;
		}
		#endregion
	}

	/// <summary>
	/// The drop-down of a ColorPicker: tabs of custom, web and system colours. Choosing one
	/// raises ColorChanged with the colour and the name of its tab; the window closes when it
	/// loses the focus.
	/// </summary>
	internal class ColorPickerDropDown : Form
	{
		/// <summary>
		/// 48 colours, read as 6 rows of 8 by CustomCell.
		/// </summary>
		private static readonly Color[] customColors = {
			Color.White, Color.FromArgb(255, 192, 192), Color.FromArgb(255, 224, 192), Color.FromArgb(255, 255, 192), Color.FromArgb(192, 255, 192), Color.FromArgb(192, 255, 255), Color.FromArgb(192, 192, 255), Color.FromArgb(255, 192, 255),
			Color.FromArgb(224, 224, 224), Color.FromArgb(255, 128, 128), Color.FromArgb(255, 192, 128), Color.FromArgb(255, 255, 128), Color.FromArgb(128, 255, 128), Color.FromArgb(128, 255, 255), Color.FromArgb(128, 128, 255), Color.FromArgb(255, 128, 255),
			Color.Silver, Color.Red, Color.FromArgb(255, 128, 0), Color.Yellow, Color.Lime, Color.Cyan, Color.Blue, Color.Fuchsia,
			Color.Gray, Color.FromArgb(192, 0, 0), Color.FromArgb(192, 64, 0), Color.FromArgb(192, 192, 0), Color.FromArgb(0, 192, 0), Color.FromArgb(0, 192, 192), Color.FromArgb(0, 0, 192), Color.FromArgb(192, 0, 192),
			Color.FromArgb(64, 64, 64), Color.Maroon, Color.FromArgb(128, 64, 0), Color.Olive, Color.Green, Color.Teal, Color.Navy, Color.Purple,
			Color.Black, Color.FromArgb(64, 0, 0), Color.FromArgb(128, 64, 64), Color.FromArgb(64, 64, 0), Color.FromArgb(0, 64, 0), Color.FromArgb(0, 64, 64), Color.FromArgb(0, 0, 64), Color.FromArgb(64, 0, 64) };

		private const int CELL = 20;

		public event EventHandler<ColorChangedArgs> ColorChanged;

		public ColorPickerDropDown()
		{
			FormBorderStyle = FormBorderStyle.FixedToolWindow;
			ControlBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.Manual;
			TopMost = true;
			// Eight 20-pixel columns plus margin wide, and six rows plus room for the tab headers
			// high.
			ClientSize = new Size(8 * CELL + 16, 6 * CELL + 40);
			// Losing activation, for example by clicking elsewhere, hides the drop-down. The
			// picker's VisibleChanged handler then resets the arrow.
			Deactivate += new EventHandler(OnDeactivate);

			ColorPickerDropDownTabControl tabs = new ColorPickerDropDownTabControl();
			tabs.Dock = DockStyle.Fill;
			Controls.Add(tabs);

			ColorPickerDropDownTabPage custom = new ColorPickerDropDownTabPage();
			custom.Text = "Custom";
			custom.Paint += new PaintEventHandler(OnCustomPaint);
			custom.MouseUp += new MouseEventHandler(OnCustomMouseUp);
			tabs.TabPages.Add(custom);

			tabs.TabPages.Add(CreateListPage("Web", ColorUtil.KnownColorNames));
			tabs.TabPages.Add(CreateListPage("System", SystemColorNames()));
		}

		private ColorPickerDropDownTabPage CreateListPage(string name, string[] colorNames)
		{
			ColorPickerDropDownTabPage page = new ColorPickerDropDownTabPage();
			page.Text = name;
			ListBox list = new ListBox();
			list.Dock = DockStyle.Fill;
			list.BorderStyle = BorderStyle.None;
			list.DrawMode = DrawMode.OwnerDrawFixed;
			// The list items are the colour names themselves; drawing and clicking both turn a
			// name back into a colour with Color.FromName.
			list.Items.AddRange(colorNames);
			list.DrawItem += new DrawItemEventHandler(OnListDrawItem);
			list.Click += new EventHandler(OnListClick);
			page.Controls.Add(list);
			return page;
		}

		private void OnCustomPaint(object sender, PaintEventArgs e)
		{
			for (int i = 0; i < customColors.Length; i++)
			{
				Rectangle cell = CustomCell(i);
				using (Brush brush = new SolidBrush(customColors[i]))
					e.Graphics.FillRectangle(brush, cell);
				e.Graphics.DrawRectangle(SystemPens.ControlDark, cell);
			}
		}

		private void OnCustomMouseUp(object sender, MouseEventArgs e)
		{
			for (int i = 0; i < customColors.Length; i++)
			{
				// Cells have a 3-pixel gap and do not overlap, so a click hits at most one cell,
				// and a click in a gap chooses nothing.
				if (CustomCell(i).Contains(e.Location))
					OnColorChanged(customColors[i], "Custom");
			}
		}

		private static Rectangle CustomCell(int index)
		{
			// Column is index % 8 and row index / 8. For example, index 13 is column 5, row 1,
			// giving a 17 by 17 cell at (104, 24).
			return new Rectangle(4 + (index % 8) * CELL, 4 + (index / 8) * CELL, CELL - 3, CELL - 3);
		}

		private void OnListDrawItem(object sender, DrawItemEventArgs e)
		{
			// An empty list asks to draw index -1.
			if (e.Index < 0)
				return;
			ListBox list = (ListBox)sender;
			string name = (string)list.Items[e.Index];
			e.DrawBackground();
			Rectangle swatch = new Rectangle(e.Bounds.Left + 2, e.Bounds.Top + 2, 20, e.Bounds.Height - 4);
			using (Brush brush = new SolidBrush(Color.FromName(name)))
				e.Graphics.FillRectangle(brush, swatch);
			e.Graphics.DrawRectangle(SystemPens.ControlText, swatch);
			TextRenderer.DrawText(e.Graphics, name, e.Font, new Point(swatch.Right + 4, e.Bounds.Top), e.ForeColor);
		}

		private void OnListClick(object sender, EventArgs e)
		{
			ListBox list = (ListBox)sender;
			// The list's parent is the tab page from CreateListPage, so the tab name is "Web" or
			// "System".
			if (list.SelectedItem != null)
				OnColorChanged(Color.FromName((string)list.SelectedItem), list.Parent.Text);
		}

		private void OnColorChanged(Color newColor, string tabName)
		{
			if (ColorChanged != null)
				ColorChanged(this, new ColorChangedArgs(newColor, tabName));
		}

		private void OnDeactivate(object sender, EventArgs e)
		{
			Hide();
		}

		private static string[] SystemColorNames()
		{
			// Walks every KnownColor and keeps those flagged as system colours, in enum order.
			System.Collections.ArrayList names = new System.Collections.ArrayList();
			foreach (KnownColor known in Enum.GetValues(typeof(KnownColor)))
			{
				if (Color.FromKnownColor(known).IsSystemColor)
					names.Add(known.ToString());
			}
			return (string[])names.ToArray(typeof(string));
		}
	}
}
