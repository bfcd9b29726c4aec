using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using SharpLibrary.Win32;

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

			Color start = Color.FromArgb(221, 236, 254);
			Color end = Color.FromArgb(129, 169, 226);
			if (state == ButtonState.Flat)
			{
				start = Color.FromArgb(255, 244, 204);
				end = Color.FromArgb(255, 208, 145);
			}
			else if (state == ButtonState.Pushed)
			{
				start = Color.FromArgb(254, 145, 78);
				end = Color.FromArgb(255, 211, 142);
			}

			using (LinearGradientBrush brush = new LinearGradientBrush(rect, start, end, mode))
				g.FillRectangle(brush, rect);
		}
	}
}
