using System;
using System.Drawing;

namespace SharpLibrary.General
{
	/// <summary>
	/// An off-screen bitmap to draw on, then copied to the screen in one go so that nothing
	/// flickers.
	/// </summary>
	public class DoubleBuffer : IDisposable
	{
		private Bitmap drawingSurface;
		private Graphics bufferGraphics;

		public Bitmap DrawingSurface
		{
			get { return drawingSurface; }
		}

		public Graphics RequestBuffer(int width, int height)
		{
			return RequestBuffer(width, height, null);
		}

		/// <summary>
		/// A new buffer of the given size (with the resolution of compatible, when given) and
		/// the Graphics that draws on it; the previous buffer is released.
		/// </summary>
		public Graphics RequestBuffer(int width, int height, Graphics compatible)
		{
			Dispose();
			drawingSurface = compatible != null ? new Bitmap(width, height, compatible) : new Bitmap(width, height);
			bufferGraphics = Graphics.FromImage(drawingSurface);
			return bufferGraphics;
		}

		public void PaintBuffer(Graphics target, int x, int y)
		{
			target.DrawImageUnscaled(drawingSurface, x, y);
		}

		/// <summary>
		/// Copies the part of the buffer under rect to the target, moved by x and y.
		/// </summary>
		public void PaintFastBuffer(Graphics target, Rectangle rect, int x, int y)
		{
			target.DrawImage(drawingSurface, new Rectangle(rect.X + x, rect.Y + y, rect.Width, rect.Height), rect, GraphicsUnit.Pixel);
		}

		public void Dispose()
		{
			if (bufferGraphics != null)
				bufferGraphics.Dispose();
			if (drawingSurface != null)
				drawingSurface.Dispose();
			bufferGraphics = null;
			drawingSurface = null;
		}
	}
}
