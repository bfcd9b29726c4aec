/*
 * Checks how the library's Windows layer draws and measures, through controls on a form shown at
 * the screen origin, with a spare button to take focus away. OnScreen refreshes a control and
 * copies its area from the screen into a bitmap. Tests judge the captured colours mostly by
 * channel comparisons, brightness sums and channel ranges, with exact matches only for a few
 * system and back colours. TextUtil is tested on an in-memory bitmap rather than on the screen.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.General;
using SharpLibrary.Win32;
using SharpLibrary.WinControls;
using Xunit;

namespace SharpLibrary.Tests
{
	/// <summary>
	/// The Windows layer and the drawing helpers, through the controls that draw and measure
	/// with them, on a shown form.
	/// </summary>
	public class WindowsLayerTests : IDisposable
	{
		private readonly Form form = new Form { ClientSize = new Size(400, 200), StartPosition = FormStartPosition.Manual, Location = Point.Empty };
		private readonly Button other = new Button();

		public WindowsLayerTests()
		{
			form.Controls.Add(other);
			form.Show();
		}

		public void Dispose()
		{
			form.Dispose();
		}

		/// <summary>
		/// The caller owns the returned bitmap and must dispose it; Refresh paints synchronously
		/// before the copy.
		/// </summary>
		private static Bitmap OnScreen(Control control)
		{
			control.Refresh();
			Bitmap shot = new Bitmap(control.Width, control.Height);
			using (Graphics g = Graphics.FromImage(shot))
				g.CopyFromScreen(control.PointToScreen(Point.Empty), Point.Empty, shot.Size);
			return shot;
		}

		/// <summary>
		/// The sum of the three channels, from 0 to 765.
		/// </summary>
		private static int Brightness(Color color)
		{
			return color.R + color.G + color.B;
		}

		/// <summary>
		/// True when each channel lies in the inclusive range between the two colours, in whichever
		/// order they are given.
		/// </summary>
		private static bool Between(Color color, Color a, Color b)
		{
			return color.R >= Math.Min(a.R, b.R) && color.R <= Math.Max(a.R, b.R) &&
				color.G >= Math.Min(a.G, b.G) && color.G <= Math.Max(a.G, b.G) &&
				color.B >= Math.Min(a.B, b.B) && color.B <= Math.Max(a.B, b.B);
		}

		[Fact]
		public void Office2003ComboBoxFillsItsArrowWithTheBlueGradientAndTheOrangeOneWhenFocused()
		{
			TextComboBox combo = new TextComboBox { Location = new Point(20, 20), Size = new Size(150, 22), VisualStyle = VisualStyle.Office2003 };
			form.Controls.Add(combo);
			other.Focus();

			using (Bitmap shot = OnScreen(combo))
			{
				// Samples 8 pixels in from the right edge, near the top and bottom of the arrow.
				// Unfocused, blue must exceed red by over 20 and the top must be brighter by over
				// 60; focused, red must exceed blue by over 40 and the top must still be brighter.
				Color top = shot.GetPixel(combo.Width - 8, 3), bottom = shot.GetPixel(combo.Width - 8, combo.Height - 4);
				Assert.True(top.B > top.R + 20 && bottom.B > bottom.R + 20, top + " " + bottom);
				Assert.True(Brightness(top) > Brightness(bottom) + 60, top + " " + bottom);
			}

			combo.Focus();
			using (Bitmap shot = OnScreen(combo))
			{
				Color top = shot.GetPixel(combo.Width - 8, 3), bottom = shot.GetPixel(combo.Width - 8, combo.Height - 4);
				Assert.True(top.R > top.B + 40 && bottom.R > bottom.B + 40, top + " " + bottom);
				Assert.True(Brightness(top) > Brightness(bottom), top + " " + bottom);
			}
		}

		[Fact]
		public void ControlExTakesTheFrameOfItsBorderStyleAndRepaintsWhenUpdatesEnd()
		{
			ControlEx control = new ControlEx { Location = new Point(20, 60), Size = new Size(100, 50) };
			form.Controls.Add(control);

			control.BorderStyleEx = BorderStyleEx.Fixed3D;
			// Fixed3D takes 2 pixels on each side, so 100 × 50 gives 96 × 46; FixedSingle takes 1,
			// giving 98 × 48.
			Assert.Equal(new Size(96, 46), control.ClientSize);
			control.BorderStyleEx = BorderStyleEx.FixedSingle;
			Assert.Equal(new Size(98, 48), control.ClientSize);
			control.BorderStyleEx = BorderStyleEx.None;
			Assert.Equal(control.Size, control.ClientSize);

			int paints = 0;
			control.Paint += (sender, e) => paints++;
			control.BeginUpdate();
			control.EndUpdate();
			// The handler is attached after the border changes, so their repaints are not counted.
			// EndUpdate must paint before it returns, since nothing pumps messages here.
			Assert.Equal(1, paints);
		}

		[Fact]
		public void CheckedListBoxExDrawsTheSelectedItemInTheSelectionColoursOfItsFocus()
		{
			CheckedListBoxEx list = new CheckedListBoxEx { Location = new Point(200, 20), Size = new Size(150, 100) };
			list.Items.AddRange(new object[] { "Alpha", "Beta" });
			form.Controls.Add(list);
			list.SelectedIndex = 0;

			list.Focus();
			using (Bitmap shot = OnScreen(list))
			{
				// Focused, the left edge of the selected row is Highlight and its fill is a blend
				// between Highlight and Window; y 60, past the items, shows plain BackColor.
				Assert.Equal(SystemColors.Highlight.ToArgb(), shot.GetPixel(0, 5).ToArgb());
				Color fill = shot.GetPixel(list.Width - 20, 5);
				Assert.True(Between(fill, SystemColors.Highlight, SystemColors.Window) && fill.ToArgb() != SystemColors.Window.ToArgb(), fill.ToString());
				Assert.Equal(list.BackColor.ToArgb(), shot.GetPixel(list.Width - 20, 60).ToArgb());
			}

			other.Focus();
			using (Bitmap shot = OnScreen(list))
			{
				Color fill = shot.GetPixel(0, 5);
				// Unfocused, the whole row, edge included, is one blend between Control and
				// Window.
				Assert.True(Between(fill, SystemColors.Control, SystemColors.Window) && fill.ToArgb() != list.BackColor.ToArgb(), fill.ToString());
				Assert.Equal(fill.ToArgb(), shot.GetPixel(list.Width - 20, 5).ToArgb());
			}
		}

		[Fact]
		public void HCustomSkinnedSliderTakesItsDefaultTrackerImages()
		{
			HCustomSkinnedSlider slider = new HCustomSkinnedSlider { Location = new Point(20, 150), Size = new Size(200, 20) };
			form.Controls.Add(slider);

			Assert.Equal(4, slider.TrackerImageList.Count);
			// With no images set, the slider has four default tracker images of 13 × 15.
			Assert.Equal(new Size(13, 15), slider.TrackerImageList.ImageSize);
		}

		/// <summary>
		/// The columns of the bitmap that hold a pixel of the colour.
		/// </summary>
		private static int[] InkColumns(Bitmap bitmap, Color ink)
		{
			System.Collections.Generic.List<int> columns = new System.Collections.Generic.List<int>();
			for (int x = 0; x < bitmap.Width; x++)
				for (int y = 0; y < bitmap.Height; y++)
					if (bitmap.GetPixel(x, y).ToArgb() == ink.ToArgb())
					{
						// The break records each column once, so the array is ascending: the first
						// entry is the leftmost ink and the last is the rightmost.
						columns.Add(x);
						break;
					}
			return columns.ToArray();
		}

		[Fact]
		public void TextUtilDrawsAlignedTextWhereItIsAlignedAndGreyWhenDisabled()
		{
			Font font = new Font(FontFamily.GenericSansSerif, 10);
			int height;
			ABC abc = new ABC();
			TextUtil.GetTextABCExtent(font, "Volume", out height, ref abc);
			// A + B + C must lie within 12 pixels below the MeasureText width of the same string.
			Assert.InRange(abc.abcA + abc.abcB + abc.abcC, TextRenderer.MeasureText("Volume", font).Width - 12, TextRenderer.MeasureText("Volume", font).Width);

			using (Bitmap bitmap = new Bitmap(300, 30))
			{
				using (Graphics g = Graphics.FromImage(bitmap))
				{
					g.Clear(Color.White);
					TextUtil.DrawAlignedText(g, new Rectangle(0, 0, 300, 30), "Volume", font, Color.Red, Color.Gray, true, ContentAlignment.MiddleRight, RightToLeft.No);
				}
				int[] red = InkColumns(bitmap, Color.Red);
				Assert.NotEmpty(red);
				// Right-aligned red ink must start past 300 − B − 12 and end inside the 300-pixel
				// bitmap.
				Assert.True(red[0] > 300 - abc.abcB - 12 && red[red.Length - 1] < 300, red[0] + ".." + red[red.Length - 1]);
			}

			using (Bitmap bitmap = new Bitmap(300, 30))
			{
				using (Graphics g = Graphics.FromImage(bitmap))
				{
					g.Clear(Color.White);
					TextUtil.DrawAlignedText(g, new Rectangle(0, 0, 300, 30), "Volume", font, Color.Red, Color.Gray, false, ContentAlignment.MiddleLeft, RightToLeft.No);
				}
				// Disabled, the text is drawn only in grey, left-aligned, and ends before B + 12.
				Assert.Empty(InkColumns(bitmap, Color.Red));
				int[] grey = InkColumns(bitmap, Color.Gray);
				Assert.NotEmpty(grey);
				Assert.True(grey[grey.Length - 1] < abc.abcB + 12, grey[grey.Length - 1].ToString());
			}
		}
	}
}
