using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A vertical skinned slider, the counterpart of HCustomSkinnedSlider over a plain
	/// Minimum..Maximum range: Maximum at the top, Minimum at the bottom. A click beside the
	/// tracker moves it there; the tracker can be dragged.
	/// </summary>
	[ToolboxItem(true)]
	public class VSkinnedSlider : SkinnedSlider
	{
		public VSkinnedSlider()
		{
			trackerPos = GetPosition(sliderValue, -1);
		}

		protected override Size DefaultSize
		{
			get { return new Size(16, 160); }
		}

		private int TrackerHeight
		{
			get { return trackerImageListValue != null ? trackerImageListValue.ImageSize.Height : 0; }
		}

		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
		{
			if (Height != height)
				trackerPos = GetPosition(sliderValue, height);

			base.SetBoundsCore(x, y, width, height, specified);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);

			if (e.Button != MouseButtons.Left)
				return;

			Capture = true;
			if (!trackerRect.Contains(e.X, e.Y))
			{
				Value = GetValue(e.Y);
				trackerPos = e.Y;
				offset = 0;
			}
			else
			{
				// The grab point stays where it is on the tracker while it is dragged.
				offset = trackerRect.Top + TrackerHeight / 2 - e.Y;
			}

			drawState = DrawState.Pressed;
			Invalidate();
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);

			if (Capture && e.Button == MouseButtons.Left)
			{
				Value = GetValue(e.Y + offset);
				trackerPos = e.Y + offset;
			}
			else
			{
				drawState = trackerRect.Contains(e.X, e.Y) ? DrawState.Hot : DrawState.Normal;
			}
			Invalidate();
		}

		/// <summary>
		/// On release the tracker settles on the position of the value.
		/// </summary>
		protected override void OnMouseUp(MouseEventArgs e)
		{
			if (e.Button == MouseButtons.Left && Capture)
			{
				Capture = false;
				Value = GetValue(e.Y + offset);
				trackerPos = GetPosition(sliderValue, -1);
				drawState = DrawState.Normal;
				Invalidate();
			}
			base.OnMouseUp(e);
		}

		/// <summary>
		/// Draws the tracker centred across the slider, kept whole inside the client area.
		/// </summary>
		protected override void DrawTracker(Graphics g)
		{
			if (trackerImageListValue == null || trackerImageListValue.Count <= (int)drawState)
				return;

			Rectangle bounds = ClientRectangle;
			int width = trackerImageListValue.ImageSize.Width;
			int height = TrackerHeight;
			int top = Math.Max(0, Math.Min(bounds.Bottom - height, trackerPos - height / 2));

			trackerRect = new Rectangle(bounds.Left + (bounds.Width - width) / 2, top, width, height);
			trackerImageListValue.DrawImage(g, trackerRect, (int)drawState);
		}

		/// <summary>
		/// Maps a pixel y to a value: the tracker centre travels from Top+h/2 (Maximum) to
		/// Bottom-h/2 (Minimum), and positions beyond are taken as the ends.
		/// </summary>
		protected override int GetValue(int position)
		{
			int trackerHeight = TrackerHeight;
			Rectangle bounds = ClientRectangle;

			float pos = Math.Max(bounds.Top + trackerHeight / 2f, Math.Min(bounds.Bottom - trackerHeight / 2f, position));
			int range = bounds.Height - trackerHeight;
			if (range <= 0)
				range = 1;

			return (int)Math.Round(max - (pos - trackerHeight / 2f) * (max - min) / range);
		}

		/// <summary>
		/// The inverse of GetValue; a targetLength of -1 means the present client height.
		/// </summary>
		protected override int GetPosition(int value, int targetLength)
		{
			if (targetLength == -1)
				targetLength = ClientRectangle.Height;

			int trackerHeight = TrackerHeight;
			float ratio = max == min ? 0 : (float)(max - value) / (max - min);

			return (int)Math.Round(ratio * (targetLength - trackerHeight) + trackerHeight / 2f);
		}
	}
}
