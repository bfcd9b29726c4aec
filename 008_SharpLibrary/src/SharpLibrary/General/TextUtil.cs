using System;
using System.Drawing;
using System.Text;
using SharpLibrary.Win32;
using System.Windows.Forms;
using System.Drawing.Text;
using System.Drawing.Drawing2D;

namespace SharpLibrary.General
{
	/// <summary>
	/// Helper class for text related tasks.
	/// </summary>
	public class TextUtil
	{
		#region Construction

		/// <summary>
		/// Prevent creation.
		/// </summary>
		private TextUtil() 
		{
		}

		#endregion

		#region General

		/// <summary>
		/// Swap all occurrences of one character to another
		/// </summary>
		/// <param name="target">Target string</param>
		/// <param name="from">From character</param>
		/// <param name="to">To character</param>
		/// <returns>String with swapped characters</returns>
		public static string SwapCharacter(string target, char from, char to)
		{
			// A null target throws, and an empty target returns an empty string.
			StringBuilder sb = new StringBuilder();

			for (int count=0; count<target.Length; count++)
			{
				sb.Append(target[count]);
				// One character is appended per pass, so count is always the index of the
				// character just added.
				if (sb[count] == from)
					sb[count] = to;
			}

			string result = sb.ToString();

			return result;
		}

		#endregion

		#region Size

		/// <summary>
		/// Get the size required to display the text.
		/// </summary>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <returns>Size of text.</returns>
		public static Size GetTextSize(string text, Font font)
		{
			// A null Graphics makes the measurement use the screen DC.
			return GetTextSize(null, text, font);
		}

		/// <summary>
		/// Get the size required to display the text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <returns>Size of text.</returns>
		public static Size GetTextSize(Graphics g, string text, Font font)
		{
			// DT_SINGLELINE measures one line even when the text holds line breaks.
			DrawTextFormatFlags flags = DrawTextFormatFlags.DT_CALCRECT | DrawTextFormatFlags.DT_SINGLELINE;

			return GetTextSize(g, text, font, flags);
		}

		/// <summary>
		/// Get the size required to display the text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="flags">Formatting flags.</param>
		/// <returns>Size of text.</returns>
		public static Size GetTextSize(Graphics g, string text, Font font, DrawTextFormatFlags flags)
		{
			return GetTextSize(g, text, font, flags, false);
		}

		/// <summary>
		/// Get the size required to display the text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="flags">Formatting flags.</param>
		/// <param name="drawAmperSand">Should ampersand be drawn.</param>
		/// <returns>Size of text.</returns>
		public static Size GetTextSize(Graphics g, string text, Font font, DrawTextFormatFlags flags, bool drawAmperSand)
		{
			// An empty rectangle starts the measurement at the origin with zero width. This suits
			// single-line text, which grows to fit.
			Rectangle rc = Rectangle.Empty;

			return GetTextSize(g, text, font, ref rc, flags, drawAmperSand);
		}

		/// <summary>
		/// Get the size required to display the text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rc">Bounding rectangle.</param>
		/// <param name="flags">Formatting flags.</param>
		/// <returns>Size of text.</returns>
		public static Size GetTextSize(Graphics g, string text, Font font, ref Rectangle rc, DrawTextFormatFlags flags)
		{
			return GetTextSize(g, text, font, ref rc, flags, false);
		}

		/// <summary>
		/// Get the size required to display the text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rc">Bounding rectangle.</param>
		/// <param name="flags">Formatting flags.</param>
		/// <param name="drawAmperSand">True if amper sand should be drawn.</param>
		/// <returns>Size of text.</returns>
		public static Size GetTextSize(Graphics g, string text, Font font, ref Rectangle rc, DrawTextFormatFlags flags, bool drawAmperSand)
		{
			return DoGetTextSize(g, text, font, ref rc, flags, drawAmperSand, IntPtr.Zero);
		}

		/// <summary>
		/// Get the size required to display the text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="hFont">Font handle.</param>
		/// <returns>Size of text.</returns>
		public static Size GetTextSize(Graphics g, string text, IntPtr hFont)
		{
			DrawTextFormatFlags flags = DrawTextFormatFlags.DT_CALCRECT | DrawTextFormatFlags.DT_SINGLELINE;
			Rectangle rc = Rectangle.Empty;
			return DoGetTextSize(g, text, null, ref rc, flags, false, hFont);
		}

		/// <summary>
		/// Get the size required to display the text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="hFont">Font handle.</param>
		/// <param name="drawAmperSand">Draw ampersand.</param>
		/// <returns>Size of text.</returns>
		public static Size GetTextSize(Graphics g, string text, IntPtr hFont, bool drawAmperSand)
		{
			DrawTextFormatFlags flags = DrawTextFormatFlags.DT_CALCRECT | DrawTextFormatFlags.DT_SINGLELINE;
			Rectangle rc = Rectangle.Empty;
			return DoGetTextSize(g, text, null, ref rc, flags, drawAmperSand, hFont);
		}

		/// <summary>
		/// Get the size required to display the text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rc">Bounding rectangle.</param>
		/// <param name="flags">Formatting flags.</param>
		/// <param name="drawAmperSand">Draw ampersand.</param>
		/// <param name="hFont">Font handle.</param>
		/// <returns>Size of text.</returns>
		private static Size DoGetTextSize(Graphics g, string text, Font font, ref Rectangle rc, DrawTextFormatFlags flags, bool drawAmperSand, IntPtr hFont)
		{
			// GDI is Windows-only; elsewhere the managed text renderer measures the same box (its
			// flags have the DT_ values).
			if (!OSVersion.IsWindows() && font != null)
			{
				if (drawAmperSand)
					flags |= DrawTextFormatFlags.DT_NOPREFIX;
				return TextRenderer.MeasureText(text, font, rc.Size, (TextFormatFlags)(flags & ~DrawTextFormatFlags.DT_CALCRECT));
			}

			// Get text size
			IntPtr hdc = IntPtr.Zero;
			// Without a Graphics the screen DC is used, so sizes follow screen metrics. Each DC
			// source is released the way it was obtained.
			if (g != null)
				hdc = g.GetHdc();
			else
				hdc = WindowsAPI.GetDC(IntPtr.Zero);

			IntPtr tmpFont = hFont;

			// font is used only when no handle is given, so at least one of the two must be
			// supplied. A font created here is deleted below.
			if (tmpFont == IntPtr.Zero)
				tmpFont = font.ToHfont();

			IntPtr hOldFont = WindowsAPI.SelectObject(hdc, tmpFont);

			RECT rcText = new RECT();

			rcText.left = rc.Left;
			rcText.right = rc.Right;
			rcText.top = rc.Top;
			rcText.bottom = rc.Bottom;

			// DT_CALCRECT is forced so DrawText only measures and never paints, whatever flags the
			// caller passed.
			flags |= DrawTextFormatFlags.DT_CALCRECT;

			// DT_NOPREFIX makes '&' count as a visible character instead of a mnemonic prefix.
			if (drawAmperSand)
				flags |= DrawTextFormatFlags.DT_NOPREFIX;
			
			// Calculate the bounds
			WindowsAPI.DrawText(hdc, text, text.Length, ref rcText, flags);

			// The old font is restored before the temporary font is deleted.
			WindowsAPI.SelectObject(hdc, hOldFont);
			
			if (hFont == IntPtr.Zero)
				WindowsAPI.DeleteObject(tmpFont);

			if (g != null)
				g.ReleaseHdc(hdc);
			else
				WindowsAPI.ReleaseDC(IntPtr.Zero, hdc);
			
			// The size is read from the rectangle DrawText grew or shrank. rc itself is not
			// updated.
			return new Size(rcText.right - rcText.left, rcText.bottom - rcText.top);
		}

		#endregion

		#region Draw text

		/// <summary>
		/// Default TextOut method.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rect">Target bounds.</param>
		public static void DrawText(Graphics g, string text, Font font, Rectangle rect)
		{
			DrawText(g, text, font, rect, Color.Black);
		}

		/// <summary>
		/// Default TextOut method.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="textColor">Text color.</param>
		public static void DrawText(Graphics g, string text, Font font, Rectangle rect, Color textColor)
		{
			DrawText(g, text, font, rect, textColor, Rectangle.Empty);
		}

		/// <summary>
		/// Default TextOut method.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="flags">Formatting flags.</param>
		public static void DrawText(Graphics g, string text, Font font, Rectangle rect, Color textColor, DrawTextFormatFlags flags)
		{
			DrawText(g, text, font, rect, textColor, flags, Rectangle.Empty);
		}

		/// <summary>
		/// Default TextOut method.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="clipRect">Bounds to clip at.</param>
		public static void DrawText(Graphics g, string text, Font font, Rectangle rect, Color textColor, Rectangle clipRect)
		{
			// These defaults draw one line and shorten overflowing text with an ellipsis.
			DrawTextFormatFlags flags = DrawTextFormatFlags.DT_SINGLELINE | DrawTextFormatFlags.DT_MODIFYSTRING | DrawTextFormatFlags.DT_WORD_ELLIPSIS;

			DrawText(g, text, font, rect, textColor, flags, clipRect);
		}

		/// <summary>
		/// Default TextOut method.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="textColor">Color of text.</param>
		/// <param name="flags">Formatting flags.</param>
		/// <param name="clipRect">Bounds to clip at.</param>
		public static void DrawText(Graphics g, string text, Font font, Rectangle rect, Color textColor, DrawTextFormatFlags flags, Rectangle clipRect)
		{
			DoDrawText(g, text, font, rect, textColor, flags, clipRect, IntPtr.Zero);
		}

		/// <summary>
		/// Default TextOut method.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="hFont">Font handle.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="textColor">Color of text.</param>
		/// <param name="flags">Formatting flags.</param>
		public static void DrawText(Graphics g, string text, IntPtr hFont, Rectangle rect, Color textColor, DrawTextFormatFlags flags)
		{
			DoDrawText(g, text, null, rect, textColor, flags, Rectangle.Empty, hFont);
		}

		/// <summary>
		/// Default TextOut method.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="hFont">Font handle.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="textColor">Color of text.</param>
		public static void DrawText(Graphics g, string text, IntPtr hFont, Rectangle rect, Color textColor)
		{
			// These flags match the Font overload's defaults.
			DrawTextFormatFlags flags = DrawTextFormatFlags.DT_SINGLELINE | DrawTextFormatFlags.DT_MODIFYSTRING | DrawTextFormatFlags.DT_WORD_ELLIPSIS;
			Rectangle clipRect = Rectangle.Empty;
			DoDrawText(g, text, null, rect, textColor, flags, clipRect, hFont);
		}

		/// <summary>
		/// Default TextOut method.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="hFont">Font handle.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="textColor">Color of text.</param>
		/// <param name="flags">Formatting flags.</param>
		/// <param name="clipRect">Bounds to clip at.</param>
		public static void DrawText(Graphics g, string text, IntPtr hFont, Rectangle rect, Color textColor, DrawTextFormatFlags flags, Rectangle clipRect)
		{
			DoDrawText(g, text, null, rect, textColor, flags, clipRect, hFont);
		}

		/// <summary>
		/// Draw text through GDI.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use when no handle is given.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="textColor">Color of text.</param>
		/// <param name="flags">Formatting flags.</param>
		/// <param name="clipRect">Bounds to clip at.</param>
		/// <param name="hFont">Font handle.</param>
		private static void DoDrawText(Graphics g, string text, Font font, Rectangle rect, Color textColor, DrawTextFormatFlags flags, Rectangle clipRect, IntPtr hFont)
		{
			// Elsewhere than Windows the managed text renderer draws with the same flags, inside
			// the clip rectangle.
			if (!OSVersion.IsWindows() && font != null)
			{
				System.Drawing.Drawing2D.GraphicsState state = g.Save();
				if (clipRect != Rectangle.Empty)
					g.SetClip(clipRect, System.Drawing.Drawing2D.CombineMode.Intersect);
				TextRenderer.DrawText(g, text, font, rect, textColor.IsEmpty ? SystemColors.ControlText : textColor,
					(TextFormatFlags)(flags & ~DrawTextFormatFlags.DT_MODIFYSTRING) | TextFormatFlags.PreserveGraphicsClipping);
				g.Restore(state);
				return;
			}

			// The HDC locks g until ReleaseHdc, so g must not be drawn on between these calls.
			IntPtr hdc = g.GetHdc();

			// Clip if requested
			IntPtr hClipRgn = IntPtr.Zero;
			// Rectangle.Empty means no clipping.
			if (clipRect != Rectangle.Empty)
			{
				hClipRgn = WindowsAPI.CreateRectRgn(clipRect.Left, clipRect.Top, clipRect.Right, clipRect.Bottom);
				// The region is selected before the text is drawn so DrawText honours it.
				WindowsAPI.SelectClipRgn(hdc, hClipRgn);
			}

			IntPtr tmpFont = hFont;

			if (tmpFont == IntPtr.Zero)
				tmpFont = font.ToHfont();

			IntPtr hOldFont = WindowsAPI.SelectObject(hdc, tmpFont);

			// Color.Empty leaves the DC's current text colour in place.
			if (textColor != Color.Empty)
			{
				int colorRef = ColorUtil.GetCOLORREF(textColor);
				WindowsAPI.SetTextColor(hdc, colorRef);
			}

			// Transparent mode leaves the pixels behind the glyphs untouched. The previous mode is
			// returned so it can be put back before the DC is released.
			int oldBkMode = WindowsAPI.SetBkMode(hdc, BackgroundMode.TRANSPARENT);

			RECT rcText = new RECT();

			rcText.left = rect.Left;
			rcText.top = rect.Top;
			// This gives the same edges as rect.Right and rect.Bottom.
			rcText.right = rcText.left + rect.Width;
			rcText.bottom = rcText.top + rect.Height;

			// Draw
			WindowsAPI.DrawText(hdc, text, text.Length, ref rcText, flags);

			// The original font goes back into the DC before the temporary one is deleted. A font
			// the caller passed as a handle is never deleted here; the caller keeps ownership.
			WindowsAPI.SelectObject(hdc, hOldFont);

			if (hFont == IntPtr.Zero)
				WindowsAPI.DeleteObject(tmpFont);

			WindowsAPI.SetBkMode(hdc, (BackgroundMode)oldBkMode);

			if (hClipRgn != IntPtr.Zero)
			{
				// Clearing the selection leaves the DC with no clip region, and the region is
				// deleted only after it is deselected.
				WindowsAPI.SelectClipRgn(hdc, IntPtr.Zero);
				WindowsAPI.DeleteObject(hClipRgn);
			}

			g.ReleaseHdc(hdc);
		}

		/// <summary>
		/// Draw left rotated text.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="color">Text color.</param>
		/// <param name="format">String formatting</param>
		public static void DrawLeftRotatedText(Graphics g, string text, Font font, Rectangle rect, Color color, StringFormat format)
		{
			using (Brush brush = new SolidBrush(color))
			{
				DrawLeftRotatedText(g, text, font, rect, brush, format);
			}
		}

		/// <summary>
		/// Draw left rotated text.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="brush">Brush to use.</param>
		/// <param name="format">String formatting</param>
		public static void DrawLeftRotatedText(Graphics g, string text, Font font, Rectangle rect, Brush brush, StringFormat format)
		{
			// The box is laid out in rotated space with width and height swapped, anchored at the
			// bottom-left corner. Example: rect (10,20,30,100) gives r (10,120,100,30). Rotating
			// -90 about (10,120) maps it back onto rect, so the text reads bottom to top.
			Rectangle r = new Rectangle(rect.Left, rect.Bottom, rect.Height, rect.Width);

			Matrix rotation = new Matrix();
			Matrix defaultTransform = g.Transform;
			
			rotation.RotateAt(-90, new System.Drawing.Point(rect.Left, rect.Bottom), MatrixOrder.Append);

			// The transform is replaced, not combined, so any transform already on g is not
			// applied while this text draws. It is restored right after.
			g.Transform = rotation;
			g.DrawString(text, font, brush, r, format);
			g.Transform = defaultTransform;
		}

		/// <summary>
		/// Draw right rotated text.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="color">Text color.</param>
		/// <param name="format">String formatting</param>
		public static void DrawRightRotatedText(Graphics g, string text, Font font, Rectangle rect, Color color, StringFormat format)
		{
			// The brush lives only for this call and is disposed after drawing.
			using (Brush brush = new SolidBrush(color))
			{
				DrawRightRotatedText(g, text, font, rect, brush, format);
			}
		}

		/// <summary>
		/// Draw right rotated text.
		/// </summary>
		/// <param name="g">Target graphics object.</param>
		/// <param name="text">Text to draw.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="rect">Target bounds.</param>
		/// <param name="brush">Brush to use.</param>
		/// <param name="format">String formatting</param>
		public static void DrawRightRotatedText(Graphics g, string text, Font font, Rectangle rect, Brush brush, StringFormat format)
		{
			// The anchor is the top-right corner of rect. Rotating 90 about it maps the swapped
			// box onto rect, so the text reads top to bottom.
			Rectangle r = new Rectangle(rect.Left + rect.Width, rect.Top, rect.Height, rect.Width);

			Matrix rotation = new Matrix();
			Matrix defaultTransform = g.Transform;
			
			rotation.RotateAt(90, new System.Drawing.Point(rect.Left + rect.Width, rect.Top), MatrixOrder.Append);

			g.Transform = rotation;
			g.DrawString(text, font, brush, r, format);
			g.Transform = defaultTransform;
		}

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="margin">Margin to use from the side.</param>
		/// <param name="clipRect">Rectangle to clip text at.</param>
		public static void DrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca, RightToLeft rightToLeft, int margin, Rectangle clipRect)
		{
			DoDrawAlignedText(g, bounds, text, font, textColor, disableTextColor, enabled, ca, rightToLeft, margin, 0, clipRect, false, false, false, false);
		}

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="margin">Margin to use from the side.</param>
		/// <param name="farMargin">Margin to use from the 'None'ed side.</param>
		/// <param name="clipRect">Rectangle to clip text at.</param>
		public static void DrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca, RightToLeft rightToLeft, int margin, int farMargin, Rectangle clipRect)
		{
			DoDrawAlignedText(g, bounds, text, font, textColor, disableTextColor, enabled, ca, rightToLeft, margin, farMargin, clipRect, false, false, false, false);
		}

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="margin">Margin to use from the side.</param>
		public static void DrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca, RightToLeft rightToLeft, int margin)
		{
			DoDrawAlignedText(g, bounds, text, font, textColor, disableTextColor, enabled, ca, rightToLeft, margin, 0, Rectangle.Empty, false, false, false, false);
		}

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="margin">Margin to use from the side.</param>
		/// <param name="wrapText">True if text should wrap.</param>
		public static void DrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca, RightToLeft rightToLeft, int margin, bool wrapText)
		{
			DoDrawAlignedText(g, bounds, text, font, textColor, disableTextColor, enabled, ca, rightToLeft, margin, 0, Rectangle.Empty, false, false, wrapText, false);
		}

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		public static void DrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca, RightToLeft rightToLeft)
		{
			DoDrawAlignedText(g, bounds, text, font, textColor, disableTextColor, enabled, ca, rightToLeft, 0, 0, Rectangle.Empty, false, false, false, false);
		}

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="margin">Margin to use from the side.</param>
		/// <param name="clipRect">Rectangle to clip text at.</param>
		/// <param name="adjustBounds">True if bounds should be ajusted to match size.</param>
		public static void DrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca, RightToLeft rightToLeft, int margin, Rectangle clipRect, bool adjustBounds)
		{
			DoDrawAlignedText(g, bounds, text, font, textColor, disableTextColor, enabled, ca, rightToLeft, margin, 0, clipRect, adjustBounds, false, false, false);
		}

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="margin">Margin to use from the side.</param>
		/// <param name="clipRect">Rectangle to clip text at.</param>
		/// <param name="adjustBounds">True if bounds should be ajusted to match size.</param>
		/// <param name="drawAmpersand">Should ampersand be drawn.</param>
		/// <param name="wrapText">True if text should wrap.</param>
		/// <param name="verticalText">True if text should be vertical.</param>
		public static void DrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca, RightToLeft rightToLeft, int margin, Rectangle clipRect, bool adjustBounds, bool drawAmpersand, bool wrapText, bool verticalText)
		{
			DoDrawAlignedText(g, bounds, text, font, textColor, disableTextColor, enabled, ca, rightToLeft, margin, 0, clipRect, adjustBounds, drawAmpersand, wrapText, verticalText);
		}

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="margin">Margin to use from the side.</param>
		/// <param name="farMargin">Margin to use from the 'None'ed side.</param>
		/// <param name="clipRect">Rectangle to clip text at.</param>
		/// <param name="adjustBounds">True if bounds should be ajusted to match size.</param>
		/// <param name="drawAmpersand">Should ampersand be drawn.</param>
		/// <param name="wrapText">True if text should wrap.</param>
		/// <param name="verticalText">True if text should be vertical.</param>
		public static void DrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca, RightToLeft rightToLeft, int margin, int farMargin, Rectangle clipRect, bool adjustBounds, bool drawAmpersand, bool wrapText, bool verticalText)
		{
			DoDrawAlignedText(g, bounds, text, font, textColor, disableTextColor, enabled, ca, rightToLeft, margin, farMargin, clipRect, adjustBounds, drawAmpersand, wrapText, verticalText);
		}

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		public static void DrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca)
		{
			DoDrawAlignedText(g, bounds, text, font, textColor, disableTextColor, enabled, ca, RightToLeft.No, 0, 0, Rectangle.Empty, false, false, false, false);
		}
		#endregion

		#region ABC extent

		/// <summary>
		/// Get text ABC extent.
		/// </summary>
		/// <param name="font">Font to use.</param>
		/// <param name="text">Text to analyze.</param>
		/// <param name="height">Height of the text.</param>
		/// <param name="abc">Outtake ABC.</param>
		public static void GetTextABCExtent(Font font, string text, out int height, ref ABC abc)
		{
			DoGetTextABCExtent(null, font, text, out height, ref abc, false);
		}

		/// <summary>
		/// Get text ABC extent.
		/// </summary>
		/// <param name="font">Font to use.</param>
		/// <param name="text">Text to analyze.</param>
		/// <param name="height">Height of the text.</param>
		/// <param name="abc">Outtake ABC.</param>
		/// <param name="useMnemonic">Should mnemonic be considered in size calculations or not.</param>
		public static void GetTextABCExtent(Font font, string text, out int height, ref ABC abc, bool useMnemonic)
		{
			DoGetTextABCExtent(null, font, text, out height, ref abc, useMnemonic);
		}

		/// <summary>
		/// Get text ABC extent.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="text">Text to analyze.</param>
		/// <param name="height">Height of the text.</param>
		/// <param name="abc">Outtake ABC.</param>
		public static void GetTextABCExtent(Graphics g, Font font, string text, out int height, ref ABC abc)
		{
			DoGetTextABCExtent(g, font, text, out height, ref abc, false);
		}

		#endregion

		#region Helper methods

		/// <summary>
		/// Draw aligned text.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="text">Text to display.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="textColor">Color to use.</param>
		/// <param name="disableTextColor">Disable text color.</param>
		/// <param name="enabled">Is text drawn enabled or not.</param>
		/// <param name="ca">Alignment of text.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="margin">Margin to use from the side.</param>
		/// <param name="farMargin">Margin to use from the 'None'ed side.</param>
		/// <param name="clipRect">Rectangle to clip text at.</param>
		/// <param name="adjustBounds">True if bounds should be ajusted to match size.</param>
		/// <param name="drawAmpersand">Should ampersand be drawn.</param>
		/// <param name="wrapText">True if text should wrap.</param>
		/// <param name="verticalText">True if text should be vertical.</param>
		private static void DoDrawAlignedText(Graphics g, Rectangle bounds, string text, Font font, Color textColor, Color disableTextColor, bool enabled, ContentAlignment ca, RightToLeft rightToLeft, int margin, int farMargin, Rectangle clipRect, bool adjustBounds, bool drawAmpersand, bool wrapText, bool verticalText)
		{
			ABC abc = new ABC();

			int height;

			// Get bounds
			DoGetTextABCExtent(g, font, text, out height, ref abc, false);

			// Wrapped text gets only a vertical placement from GetWrappedTextBounds and no ABC
			// shift. Single-line text gets the ABC shift instead.
			if (wrapText)
				bounds = GetWrappedTextBounds(g, text, font, bounds, ca);
			else
				ApplyABCOffsets(ref bounds, ca, ref abc);

			// The box shrinks to the ink plus the A and C spaces and to the measured height. The
			// clip is set to the same box, so nothing draws outside it. Empty text leaves abc at
			// zero and height 0, which gives a zero-height box.
			if (adjustBounds)
			{
				bounds = new Rectangle(bounds.Left, bounds.Top, abc.abcB + abc.abcA + abc.abcC, height);
				clipRect = bounds;
			}

			// Get formatting flags
			DrawTextFormatFlags flags;

			// Both flag methods also rewrite bounds with the margins. This happens after the ABC
			// shift, so margins are measured from the already shifted box.
			if (wrapText)
				flags = GetWrappedTextFlags(ref bounds, ca, rightToLeft, margin, farMargin);
			else
				flags = GetFormatFlags(ref bounds, ca, rightToLeft, margin, farMargin);

			if (drawAmpersand)
					flags |= DrawTextFormatFlags.DT_NOPREFIX;

			// Draw
			Color tmpColor = textColor;

			// A disabled state always draws in disableTextColor, whatever textColor is.
			if (!enabled)
				tmpColor = disableTextColor;

			// The vertical path draws with DrawString at the top-left corner only. Flags, clipRect
			// and alignment are not applied on this path.
			if (verticalText)
			{
				using (Brush brush = new SolidBrush(tmpColor))
				{
					g.DrawString(text, font, brush, new Point(bounds.Left, bounds.Top));
				}
			}
			else
				DrawText(g, text, font, bounds, tmpColor, flags, clipRect);
		}

		/// <summary>
		/// Get draw text format flags.
		/// </summary>
		/// <param name="ca">Content alignment.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="bounds">Bounds to use.</param>
		/// <param name="margin">Margin to use from the side.</param>
		/// <param name="farMargin">Margin to use from the 'None'ed side.</param>
		/// <returns>DrawTextFormat flags.</returns>
		private static DrawTextFormatFlags GetFormatFlags(ref Rectangle bounds, ContentAlignment ca, RightToLeft rightToLeft, int margin, int farMargin)
		{
			DrawTextFormatFlags flags = DrawTextFormatFlags.DT_SINGLELINE;

			// ca is passed by ref and may be changed for rightToLeft, so the margin and the switch
			// below use the alignment it leaves.
			DrawUtil.GetContentAlignment(ref ca, rightToLeft);

			// Get margin corrected bounds
			bounds = DrawUtil.GetMarginRectangle(bounds, ca, margin, farMargin);

			// The centre cases add no horizontal flag. On the single-line path the horizontal
			// centring comes from the left edge set in ApplyABCOffsets. DT_TOP and DT_LEFT are
			// zero in Win32, so the Top and Left cases need no bits.
			switch (ca)
				{
					case ContentAlignment.BottomCenter:
						flags |= DrawTextFormatFlags.DT_BOTTOM;
						break;
					case ContentAlignment.BottomLeft:
						flags |= DrawTextFormatFlags.DT_BOTTOM;
						break;
					case ContentAlignment.BottomRight:
						flags |= (DrawTextFormatFlags.DT_BOTTOM | DrawTextFormatFlags.DT_RIGHT);
						break;
					case ContentAlignment.MiddleCenter:
						flags |= DrawTextFormatFlags.DT_VCENTER;
						break;
					case ContentAlignment.MiddleLeft:
						flags |= DrawTextFormatFlags.DT_VCENTER;
						break;
					case ContentAlignment.MiddleRight:
						flags |= (DrawTextFormatFlags.DT_VCENTER | DrawTextFormatFlags.DT_RIGHT);
						break;
					case ContentAlignment.TopCenter:
						break;
					case ContentAlignment.TopLeft:
						break;
					case ContentAlignment.TopRight:
						flags |= DrawTextFormatFlags.DT_RIGHT;
						break;
				}

			return flags;
		}

		/// <summary>
		/// Apply ABC offsets to a rectangle.
		/// </summary>
		/// <param name="bounds">Bounds to apply offsets to.</param>
		/// <param name="ca">Content alignment.</param>
		/// <param name="abc">ABC offsets.</param>
		private static void ApplyABCOffsets(ref Rectangle bounds, ContentAlignment ca, ref ABC abc)
		{
			switch (ca)
			{
				case ContentAlignment.TopLeft:
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.BottomLeft:
					// Moving left by A puts the first glyph's ink on bounds.Left. A negative A
					// (overhang) moves the box right instead.
					bounds = new Rectangle(bounds.Left - abc.abcA, bounds.Top, bounds.Width, bounds.Height);
					break;
				case ContentAlignment.TopCenter:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.BottomCenter:
					// The left edge is moved so the ink width B sits centred and the glyph's A
					// space is cancelled. Example: Left 0, Width 100, B 60, A 3 gives newLeft 17,
					// so the ink runs from 20 to 80. The text is then drawn left-aligned from this
					// edge.
					int newLeft = bounds.Left + (bounds.Width - abc.abcB) / 2 - abc.abcA;
					bounds = new Rectangle(newLeft, bounds.Top, bounds.Width, bounds.Height);
					break;
				case ContentAlignment.TopRight:
				case ContentAlignment.MiddleRight:
				case ContentAlignment.BottomRight:
					// With right alignment the advance ends at the right edge. Moving by C puts
					// the last glyph's ink there, so a negative C pulls an overhang back inside.
					bounds = new Rectangle(bounds.Left + abc.abcC, bounds.Top, bounds.Width, bounds.Height);
					break;
			}
				
		}

		/// <summary>
		/// Get ABC extent.
		/// </summary>
		/// <param name="g">Target graphics.</param>
		/// <param name="font">Font to use.</param>
		/// <param name="text">Text to measure.</param>
		/// <param name="height">Height of the text.</param>
		/// <param name="abc">Outtake ABC.</param>
		/// <param name="useMnemonic">Should mnemonic be considered in the calculations or not.</param>
		private static void DoGetTextABCExtent(Graphics g, Font font, string text, out int height, ref ABC abc, bool useMnemonic)
		{
			// Null or empty text returns height 0 and leaves abc exactly as the caller passed it.
			// This guard also keeps text[0] and text[text.Length-1] below in range.
			if ((text == null) || (text == string.Empty))
			{
				height = 0;
				return;
			}

			// Elsewhere than Windows the managed text renderer gives the extent; it reports no
			// overhang, so A and C are 0 and B is the whole width.
			if (!OSVersion.IsWindows())
			{
				if (useMnemonic && text.IndexOf("&") != -1)
					text = text.Remove(text.IndexOf("&"), 1);
				Size extent = TextRenderer.MeasureText(text, font, Size.Empty, TextFormatFlags.NoPrefix | TextFormatFlags.NoPadding | TextFormatFlags.SingleLine);
				height = extent.Height;
				abc.abcA = 0;
				abc.abcB = extent.Width;
				abc.abcC = 0;
				return;
			}

			// Get text size
			IntPtr hdc = IntPtr.Zero;
			if (g != null)
				hdc = g.GetHdc();
			else
				hdc = WindowsAPI.GetDC(IntPtr.Zero);

			IntPtr hFont = font.ToHfont();

			// Strip mnemonic '&'
			if (useMnemonic)
			{
				// Only the first '&' is removed. For "A&&B" the measured text is "A&B".
				int pos = text.IndexOf("&");

				if (pos != -1)
					text = text.Remove(pos, 1);
			}

			IntPtr hOldFont = WindowsAPI.SelectObject(hdc, hFont);
			SIZE sizeText = new SIZE();
			ABC abcFirstChar = new ABC();
			ABC abcLastChar = new ABC();

			WindowsAPI.GetTextExtentPoint32(hdc, text, text.Length, ref sizeText);
			height = sizeText.cy;
			abc.abcB = sizeText.cx;

			// GetCharABCWidths splits the measured extent. A is the space before the first glyph's
			// ink, C is the space after the last glyph's ink, and B is what remains. Example:
			// extent 50, first A 2, last C -1 gives B = 50 - 2 - (-1) = 49.
			WindowsAPI.GetCharABCWidths(hdc, text[0], text[0], ref abcFirstChar);
			abc.abcB = abc.abcB - abcFirstChar.abcA;
			abc.abcA = abcFirstChar.abcA;
			WindowsAPI.GetCharABCWidths(hdc, text[text.Length-1], text[text.Length-1], ref abcLastChar);
			abc.abcB = abc.abcB - abcLastChar.abcC;
			abc.abcC = abcLastChar.abcC;

			WindowsAPI.SelectObject(hdc, hOldFont);
			WindowsAPI.DeleteObject(hFont);
			
			if (g != null)
				g.ReleaseHdc(hdc);
			else
				WindowsAPI.ReleaseDC(IntPtr.Zero, hdc);
		}

		/// <summary>
		/// Get bounds of wrapped text.
		/// </summary>
		/// <param name="g">Target graphics</param>
		/// <param name="text">Text.</param>
		/// <param name="font">Font.</param>
		/// <param name="bounds">Target bounds.</param>
		/// <param name="ca">Content alignment.</param>
		/// <returns>Bounds adapted for wrapped text.</returns>
		private static Rectangle GetWrappedTextBounds(Graphics g, string text, Font font, Rectangle bounds, ContentAlignment ca)
		{
			// The measuring call copies r without writing back. The Top cases therefore fall
			// through the switch and return bounds unchanged.
			Rectangle r = bounds;
			DrawTextFormatFlags flags = DrawTextFormatFlags.DT_WORDBREAK | DrawTextFormatFlags.DT_VCENTER | DrawTextFormatFlags.DT_CENTER;

			flags = flags & ~DrawTextFormatFlags.DT_SINGLELINE;

			// Get size
			Size size = TextUtil.GetTextSize(g, text, font, ref r, flags);

			switch (ca)
			{
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.MiddleRight:
					// The returned box keeps the full height, and only its top moves. Example: top
					// 10, height 40, text height 16 gives top 22.
					r = new Rectangle(bounds.Left, bounds.Top + (bounds.Height - size.Height) / 2, bounds.Width, bounds.Height);
					break;
				case ContentAlignment.BottomLeft:
				case ContentAlignment.BottomCenter:
				case ContentAlignment.BottomRight:
					// The top is set so the text block ends on bounds.Bottom. The box still
					// extends below it by its full height.
					r = new Rectangle(bounds.Left, bounds.Bottom - size.Height, bounds.Width, bounds.Height);
					break;
			}

			return r;
		}

		/// <summary>
		/// Get wrapped text flags.
		/// </summary>
		/// <param name="ca">Content alignment.</param>
		/// <param name="rightToLeft">Layout of display.</param>
		/// <param name="bounds">Bounds to use.</param>
		/// <param name="margin">Margin to use from the side.</param>
		/// <param name="farMargin">Margin to use from the 'None'ed side.</param>
		/// <returns>DrawTextFormat flags.</returns>
		private static DrawTextFormatFlags GetWrappedTextFlags(ref Rectangle bounds, ContentAlignment ca, RightToLeft rightToLeft, int margin, int farMargin)
		{
			// Unlike the single-line flags, the centre cases here add DT_CENTER. The wrapped path
			// gets no ABC shift to centre it.
			DrawTextFormatFlags flags = DrawTextFormatFlags.DT_WORDBREAK;

			flags = flags & ~DrawTextFormatFlags.DT_SINGLELINE;

			DrawUtil.GetContentAlignment(ref ca, rightToLeft);

			// Get margin corrected bounds
			bounds = DrawUtil.GetMarginRectangle(bounds, ca, margin, farMargin);

			switch (ca)
			{
				case ContentAlignment.BottomCenter:
					flags |= (DrawTextFormatFlags.DT_CENTER | DrawTextFormatFlags.DT_BOTTOM);
					break;
				case ContentAlignment.BottomLeft:
					flags |= DrawTextFormatFlags.DT_BOTTOM;
					break;
				case ContentAlignment.BottomRight:
					flags |= (DrawTextFormatFlags.DT_BOTTOM | DrawTextFormatFlags.DT_RIGHT);
					break;
				case ContentAlignment.MiddleCenter:
					flags |= (DrawTextFormatFlags.DT_VCENTER | DrawTextFormatFlags.DT_CENTER);
					break;
				case ContentAlignment.MiddleLeft:
					flags |= (DrawTextFormatFlags.DT_VCENTER);
					break;
				case ContentAlignment.MiddleRight:
					flags |= (DrawTextFormatFlags.DT_VCENTER | DrawTextFormatFlags.DT_RIGHT);
					break;
				case ContentAlignment.TopCenter:
					flags |= DrawTextFormatFlags.DT_CENTER;
					break;
				case ContentAlignment.TopLeft:
					break;
				case ContentAlignment.TopRight:
					flags |= DrawTextFormatFlags.DT_RIGHT;
					break;
			}

			return flags;
		}
		#endregion
	}
}
