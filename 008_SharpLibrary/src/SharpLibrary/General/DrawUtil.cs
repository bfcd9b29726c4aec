using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using SharpLibrary.Win32;
using SharpLibrary.WinControls;

namespace SharpLibrary.General
{
	/// <summary>
	/// Drawing helpers shared by the controls.
	/// </summary>
	public class DrawUtil
	{
		private const ContentAlignment AnyLeft = ContentAlignment.TopLeft | ContentAlignment.MiddleLeft | ContentAlignment.BottomLeft;
		private const ContentAlignment AnyRight = ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight;

		private DrawUtil()
		{
		}

		/// <summary>
		/// A control that is not yet disposed still owns its window.
		/// </summary>
		public static bool IsValidWindowObject(Control control)
		{
			return control != null && !control.IsDisposed;
		}

		/// <summary>
		/// Mirrors a left or right alignment for right-to-left layout.
		/// </summary>
		public static void GetContentAlignment(ref ContentAlignment ca, RightToLeft rightToLeft)
		{
			if (rightToLeft != RightToLeft.Yes)
				return;
			if ((ca & AnyLeft) != 0)
				ca = (ContentAlignment)((int)ca << 2);
			else if ((ca & AnyRight) != 0)
				ca = (ContentAlignment)((int)ca >> 2);
		}

		/// <summary>
		/// Bounds less the margin on the side the text is aligned to and the far margin on the
		/// other side; centred text keeps the margin on both sides.
		/// </summary>
		public static Rectangle GetMarginRectangle(Rectangle bounds, ContentAlignment ca, int margin, int farMargin)
		{
			if ((ca & AnyLeft) != 0)
				return new Rectangle(bounds.Left + margin, bounds.Top, bounds.Width - margin - farMargin, bounds.Height);
			if ((ca & AnyRight) != 0)
				return new Rectangle(bounds.Left + farMargin, bounds.Top, bounds.Width - margin - farMargin, bounds.Height);
			return new Rectangle(bounds.Left + margin, bounds.Top, bounds.Width - 2 * margin, bounds.Height);
		}

		/// <summary>
		/// Draws the two border rings of a control with corners cut by cornerSize pixels: the cut
		/// corners take the background colour of the parent. Without a Graphics the rings go on
		/// the window DC, over the control's non-client frame.
		/// </summary>
		public static void DrawRoundedControlBorders(Control control, Graphics g, Color backgroundColor, Color borderColor, Color innerColor, int cornerSize)
		{
			IntPtr hdc = IntPtr.Zero;
			Graphics target = g;
			if (target == null)
			{
				hdc = WindowsAPI.GetWindowDC(control.Handle);
				target = Graphics.FromHdc(hdc);
			}

			int right = control.Width - 1;
			int bottom = control.Height - 1;
			Point[] border = new Point[] {
				new Point(cornerSize, 0), new Point(right - cornerSize, 0), new Point(right, cornerSize),
				new Point(right, bottom - cornerSize), new Point(right - cornerSize, bottom), new Point(cornerSize, bottom),
				new Point(0, bottom - cornerSize), new Point(0, cornerSize) };

			using (Pen pen = new Pen(backgroundColor))
				target.DrawRectangle(pen, 0, 0, right, bottom);
			using (Pen pen = new Pen(innerColor))
				target.DrawRectangle(pen, 1, 1, right - 2, bottom - 2);
			using (Pen pen = new Pen(borderColor))
				target.DrawPolygon(pen, border);

			if (g == null)
			{
				target.Dispose();
				WindowsAPI.ReleaseDC(control.Handle, hdc);
			}
		}

		/// <summary>
		/// Fills the rectangle with the Office 2003 button gradient: blue when normal, light orange
		/// when hot (Flat) and dark orange when pressed (Pushed).
		/// </summary>
		public static void DrawOffice2003GradientBackground(Graphics g, Rectangle rect, LinearGradientMode mode, ButtonState state)
		{
			if (rect.Width <= 0 || rect.Height <= 0)
				return;

			Color start, end;
			GetOffice2003MenuBackgroundGradientColors(out start, out end, state);
			using (LinearGradientBrush brush = new LinearGradientBrush(rect, start, end, mode))
				g.FillRectangle(brush, rect);
		}

		/// <summary>
		/// The two ends of the Office 2003 gradient of a button in the given state (normal, hot
		/// as Flat, pressed as Pushed), which menus share.
		/// </summary>
		public static void GetOffice2003MenuBackgroundGradientColors(out Color begin, out Color end, ButtonState state)
		{
			DrawState drawState = state == ButtonState.Flat ? DrawState.Hot : state == ButtonState.Pushed ? DrawState.Pressed : DrawState.Normal;
			begin = ColorUtil.GetOffice2003ButtonGradientStartColor(drawState);
			end = ColorUtil.GetOffice2003ButtonGradientEndColor(drawState);
		}

		/// <summary>
		/// An Office 2003 button face: the fill colour framed in the button border when normal,
		/// the orange gradients framed in dark blue when hot or pressed, and a grey frame when
		/// disabled.
		/// </summary>
		public static void DrawOffice2003Button(Graphics g, Rectangle rect, DrawState state, Color fillColor)
		{
			Color borderColor = ColorUtil.GetOffice2003ButtonBorderColor();
			if (state == DrawState.Hot || state == DrawState.Pressed)
			{
				DrawOffice2003GradientBackground(g, rect, LinearGradientMode.Vertical, state == DrawState.Hot ? ButtonState.Flat : ButtonState.Pushed);
				borderColor = ColorUtil.Office2003DarkGripper;
			}
			else
			{
				if (fillColor != Color.Transparent)
				{
					using (Brush brush = new SolidBrush(fillColor))
						g.FillRectangle(brush, rect);
				}
				if (state == DrawState.Disable)
					borderColor = SystemColors.ControlDark;
			}
			using (Pen pen = new Pen(borderColor))
				g.DrawRectangle(pen, rect.Left, rect.Top, rect.Width - 1, rect.Height - 1);
		}

		public static void DrawPoint(Graphics g, Color color, int x, int y)
		{
			using (Brush brush = new SolidBrush(color))
				g.FillRectangle(brush, x, y, 1, 1);
		}

		/// <summary>
		/// A frame with its top and left edges in one colour and its bottom and right edges in
		/// the other.
		/// </summary>
		public static void Draw3DRect(Graphics g, Rectangle rect, Color topLeftColor, Color bottomRightColor)
		{
			using (Pen topLeft = new Pen(topLeftColor))
			using (Pen bottomRight = new Pen(bottomRightColor))
			{
				g.DrawLine(topLeft, rect.Left, rect.Bottom - 1, rect.Left, rect.Top);
				g.DrawLine(topLeft, rect.Left, rect.Top, rect.Right - 1, rect.Top);
				g.DrawLine(bottomRight, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1);
				g.DrawLine(bottomRight, rect.Right - 1, rect.Bottom - 1, rect.Left, rect.Bottom - 1);
			}
		}

		/// <summary>
		/// A triangle arrowWidth wide at its base and arrowHeight rows high, centred in the
		/// rectangle; each row is two pixels narrower than the one before, so the width is
		/// 2 * height - 1.
		/// </summary>
		public static void DrawArrowGlyph(Graphics g, Rectangle rect, int arrowWidth, int arrowHeight, ArrowGlyph arrowGlyph, Brush brush)
		{
			int left = rect.Left + (rect.Width - arrowWidth) / 2;
			int top = rect.Top + (rect.Height - arrowHeight) / 2;
			for (int row = 0; row < arrowHeight; row++)
			{
				int y = arrowGlyph == ArrowGlyph.Down ? top + row : top + arrowHeight - 1 - row;
				g.FillRectangle(brush, left + row, y, arrowWidth - 2 * row, 1);
			}
		}

		/// <summary>
		/// The arrow of a combo box: five pixels wide and three rows high.
		/// </summary>
		public static void DrawArrowGlyph(Graphics g, Rectangle rect, ArrowGlyph arrowGlyph, Brush brush)
		{
			DrawArrowGlyph(g, rect, 5, 3, arrowGlyph, brush);
		}

		/// <summary>
		/// The image in grey and lightened, as a disabled control shows it, stretched into the
		/// rectangle.
		/// </summary>
		public static void DrawImageDisabled(Graphics g, Image image, int x, int y, int width, int height)
		{
			ColorMatrix matrix = new ColorMatrix(new float[][] {
				new float[] { 0.2f, 0.2f, 0.2f, 0, 0 },
				new float[] { 0.4f, 0.4f, 0.4f, 0, 0 },
				new float[] { 0.1f, 0.1f, 0.1f, 0, 0 },
				new float[] { 0, 0, 0, 1, 0 },
				new float[] { 0.4f, 0.4f, 0.4f, 0, 1 } });
			DrawImageWith(g, image, new Rectangle(x, y, width, height), matrix, null);
		}

		/// <summary>
		/// The image at its own size with its opacity multiplied by alpha (0 to 1).
		/// </summary>
		public static void DrawFadedImage(Graphics g, Image image, int x, int y, double alpha)
		{
			ColorMatrix matrix = new ColorMatrix();
			matrix.Matrix33 = (float)alpha;
			DrawImageWith(g, image, new Rectangle(x, y, image.Width, image.Height), matrix, null);
		}

		/// <summary>
		/// The bitmap at its own size with every pixel of one colour drawn in another.
		/// </summary>
		public static void DrawSwappedColorBitmap(Graphics g, Color oldColor, Color newColor, int x, int y, Bitmap bitmap)
		{
			DrawImageWith(g, bitmap, new Rectangle(x, y, bitmap.Width, bitmap.Height), null, new ColorMap[] { SwapMap(oldColor, newColor) });
		}

		public static void DrawSwappedColorBitmap(Graphics g, Color oldColor, Color newColor, int x, int y, Bitmap bitmap, FlipType flipType)
		{
			DrawSwappedColorBitmap(g, oldColor, newColor, x, y, bitmap);
		}

		/// <summary>
		/// A copy of the bitmap with every pixel of one colour changed to another.
		/// </summary>
		public static Bitmap ChangeBitmapColor(Bitmap bitmap, Color oldColor, Color newColor)
		{
			Bitmap result = new Bitmap(bitmap.Width, bitmap.Height);
			using (Graphics g = Graphics.FromImage(result))
				DrawSwappedColorBitmap(g, oldColor, newColor, 0, 0, bitmap);
			return result;
		}

		public static void DrawStrechedBitmap(Graphics g, Rectangle rect, Bitmap bitmap)
		{
			g.DrawImage(bitmap, rect);
		}

		private static ColorMap SwapMap(Color oldColor, Color newColor)
		{
			ColorMap map = new ColorMap();
			map.OldColor = oldColor;
			map.NewColor = newColor;
			return map;
		}

		private static void DrawImageWith(Graphics g, Image image, Rectangle rect, ColorMatrix matrix, ColorMap[] remap)
		{
			using (ImageAttributes attributes = new ImageAttributes())
			{
				if (matrix != null)
					attributes.SetColorMatrix(matrix);
				if (remap != null)
					attributes.SetRemapTable(remap);
				g.DrawImage(image, rect, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attributes);
			}
		}

		#region Borders
		/// <summary>
		/// The frames of the BorderStyleEx styles, as many pixels wide as ControlEx counts.
		/// </summary>
		public static void DrawFixedSingleRectangle(Graphics g, Rectangle rect)
		{
			ControlPaint.DrawBorder(g, rect, SystemColors.WindowFrame, ButtonBorderStyle.Solid);
		}

		public static void DrawFixed3DRectangle(Graphics g, Rectangle rect)
		{
			ControlPaint.DrawBorder3D(g, rect, Border3DStyle.Sunken);
		}

		public static void DrawStaticEdgeRectangle(Graphics g, Rectangle rect)
		{
			ControlPaint.DrawBorder3D(g, rect, Border3DStyle.SunkenOuter);
		}

		public static void DrawModalFrameRectangle(Graphics g, Rectangle rect)
		{
			ControlPaint.DrawBorder3D(g, rect, Border3DStyle.Raised);
			ControlPaint.DrawBorder(g, Rectangle.Inflate(rect, -2, -2), SystemColors.Control, ButtonBorderStyle.Solid);
		}

		public static void DrawThickFrameRectangle(Graphics g, Rectangle rect)
		{
			ControlPaint.DrawBorder(g, rect, SystemColors.ActiveBorder, ButtonBorderStyle.Solid);
			ControlPaint.DrawBorder3D(g, Rectangle.Inflate(rect, -1, -1), Border3DStyle.Raised);
		}

		public static void DrawRaisedFrameRectangle(Graphics g, Rectangle rect)
		{
			DrawModalFrameRectangle(g, rect);
			ControlPaint.DrawBorder3D(g, Rectangle.Inflate(rect, -3, -3), Border3DStyle.Sunken);
		}
		#endregion

		/// <summary>
		/// XORs frames of the given width on the screen; drawing a frame twice takes it away.
		/// </summary>
		public static void DrawReversibleFrame(Rectangle[] rects, int width)
		{
			foreach (Rectangle rect in rects)
			{
				for (int i = 0; i < width; i++)
				{
					Rectangle r = Rectangle.Inflate(rect, -i, -i);
					ControlPaint.DrawReversibleLine(new Point(r.Left, r.Top), new Point(r.Right - 1, r.Top), Color.Black);
					ControlPaint.DrawReversibleLine(new Point(r.Right - 1, r.Top + 1), new Point(r.Right - 1, r.Bottom - 1), Color.Black);
					ControlPaint.DrawReversibleLine(new Point(r.Right - 2, r.Bottom - 1), new Point(r.Left, r.Bottom - 1), Color.Black);
					ControlPaint.DrawReversibleLine(new Point(r.Left, r.Bottom - 2), new Point(r.Left, r.Top + 1), Color.Black);
				}
			}
		}

		/// <summary>
		/// Paints what the parent shows behind the child: its background and its own painting,
		/// moved to the child's coordinates.
		/// </summary>
		public static void DrawParentBackground(Graphics g, Control parent, Control child)
		{
			GraphicsState state = g.Save();
			g.TranslateTransform(-child.Left, -child.Top);
			Rectangle rect = new Rectangle(child.Location, child.Size);
			using (PaintEventArgs pe = new PaintEventArgs(g, rect))
			{
				InvokePaint(parent, "OnPaintBackground", pe);
				InvokePaint(parent, "OnPaint", pe);
			}
			g.Restore(state);
		}

		private static void InvokePaint(Control control, string method, PaintEventArgs pe)
		{
			typeof(Control).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, new object[] { pe });
		}

		/// <summary>
		/// Asks for a WM_MOUSELEAVE when the mouse leaves the window. Off Windows the window
		/// gets it whenever the mouse leaves.
		/// </summary>
		public static void RequestMouseLeaveMessage(IntPtr hWnd)
		{
			if (!OSVersion.IsWindows())
				return;
			TRACKMOUSEEVENT tme = new TRACKMOUSEEVENT();
			tme.cbSize = Marshal.SizeOf(typeof(TRACKMOUSEEVENT));
			tme.dwFlags = TME_LEAVE;
			tme.hwndTrack = hWnd;
			TrackMouseEvent(ref tme);
		}

		private const int TME_LEAVE = 0x2;

		[StructLayout(LayoutKind.Sequential)]
		private struct TRACKMOUSEEVENT
		{
			public int cbSize;
			public int dwFlags;
			public IntPtr hwndTrack;
			public int dwHoverTime;
		}

		[DllImport("user32.dll")]
		private static extern bool TrackMouseEvent(ref TRACKMOUSEEVENT tme);

		/// <summary>
		/// Where a window of the given size, meant to open at the point (screen coordinates)
		/// below the control, lies wholly on the control's screen: moved left to fit, and above
		/// the control when there is no room below it.
		/// </summary>
		public static Point GetSafeDisplayPoint(Control control, Size size, Point pt)
		{
			Rectangle screen = (control != null ? Screen.FromControl(control) : Screen.FromPoint(pt)).WorkingArea;
			if (pt.X + size.Width > screen.Right)
				pt.X = screen.Right - size.Width;
			if (pt.X < screen.Left)
				pt.X = screen.Left;
			if (pt.Y + size.Height > screen.Bottom)
				pt.Y = (control != null ? control.PointToScreen(Point.Empty).Y : screen.Bottom) - size.Height;
			if (pt.Y < screen.Top)
				pt.Y = screen.Top;
			return pt;
		}

		/// <summary>
		/// The outline of a group box with rounded corners, open on its top edge from xBeg to
		/// xEnd where the caption sits: it starts at xEnd and runs clockwise back to xBeg.
		/// </summary>
		public static GraphicsPath GetGroupBoxRoundedPath(Rectangle rect, int xBeg, int xEnd, Size arc)
		{
			int right = rect.Right - 1;
			int bottom = rect.Bottom - 1;
			GraphicsPath path = new GraphicsPath();
			path.AddLine(xEnd, rect.Top, right - arc.Width, rect.Top);
			path.AddArc(right - 2 * arc.Width, rect.Top, 2 * arc.Width, 2 * arc.Height, 270, 90);
			path.AddLine(right, rect.Top + arc.Height, right, bottom - arc.Height);
			path.AddArc(right - 2 * arc.Width, bottom - 2 * arc.Height, 2 * arc.Width, 2 * arc.Height, 0, 90);
			path.AddLine(right - arc.Width, bottom, rect.Left + arc.Width, bottom);
			path.AddArc(rect.Left, bottom - 2 * arc.Height, 2 * arc.Width, 2 * arc.Height, 90, 90);
			path.AddLine(rect.Left, bottom - arc.Height, rect.Left, rect.Top + arc.Height);
			path.AddArc(rect.Left, rect.Top, 2 * arc.Width, 2 * arc.Height, 180, 90);
			path.AddLine(rect.Left + arc.Width, rect.Top, xBeg, rect.Top);
			return path;
		}
	}
}
