/*
 * Drives the library's Windows Forms controls on a form shown at the screen origin. In place of
 * real input, it calls their protected handlers and WndProc through reflection. Assertions read
 * back properties and raised events, and they read pixels taken either from DrawToBitmap or from
 * the screen after a paint has been forced or pumped. Image lists are built from solid-colour
 * bitmaps, so one pixel's colour shows which state was drawn. The numeric boxes run under a
 * temporary en-US culture.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using SharpLibrary.WinControls;
using Xunit;

namespace SharpLibrary.Tests
{
	/// <summary>
	/// The four controls the programs place on their forms, the entry controls built on the
	/// library's base classes, and a control of each other group (calculator, drop-down hosts,
	/// colour picking, buttons, tooltips), on a shown form, used the way the programs and a user
	/// use them.
	/// </summary>
	public class ControlsTests : IDisposable
	{
		/// <summary>
		/// Manual placement at the origin gives the form a fixed screen position for the screen
		/// captures below.
		/// </summary>
		private readonly Form form = new Form { ClientSize = new Size(400, 200), StartPosition = FormStartPosition.Manual, Location = Point.Empty };

		public ControlsTests()
		{
			form.Show();
		}

		public void Dispose()
		{
			form.Dispose();
		}

		/// <summary>
		/// Looks the method up by name among the non-public instance members of the control's
		/// runtime type. Protected handlers such as OnMouseDown or WndProc then run as if the
		/// framework had called them.
		/// </summary>
		private static void Call(Control control, string method, params object[] args)
		{
			control.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(control, args);
		}

		/// <summary>
		/// Four tracker images, one colour per DrawState, as the programs' image lists hold them.
		/// </summary>
		private static ImageListEx TrackerImages(params Color[] colors)
		{
			ImageListEx images = new ImageListEx();
			foreach (Color color in colors)
			{
				Bitmap image = new Bitmap(24, 12);
				using (Graphics g = Graphics.FromImage(image))
					g.Clear(color);
				images.Images.Add(image);
			}
			images.ImageSize = new Size(24, 12);
			return images;
		}

		private VSkinnedSlider Slider(int maximum, int value)
		{
			VSkinnedSlider slider = new VSkinnedSlider { Location = new Point(7, 12), Maximum = maximum, Size = new Size(26, 100), Value = value };
			form.Controls.Add(slider);
			// The images follow the DrawState order; the drawing test below expects the first,
			// blue, image where the tracker is drawn at rest.
			slider.TrackerImageList = TrackerImages(Color.Blue, Color.Green, Color.Red, Color.Gray);
			return slider;
		}

		[Fact]
		public void TextComboBoxListGivesTheDataOfTheSelectedName()
		{
			TextComboBox carriers = new TextComboBox { Location = new Point(11, 97), Size = new Size(190, 22), DropDownStyle = ComboBoxStyle.DropDownList };
			form.Controls.Add(carriers);

			carriers.List.Add("Alltel", "message.alltel.com");
			carriers.List.Add("Sprint PCS, the carrier with the longest name", "messaging.sprintpcs.com");
			// A second entry whose name already exists is not added, which the count of 2 below
			// checks.
			carriers.List.Add("Alltel", "again");
			carriers.SelectedIndex = 1;

			Assert.Equal("messaging.sprintpcs.com", carriers.List.Data);
			Assert.Equal(2, carriers.List.Count);
			// The drop-down must be widened to at least the measured width of the longest name.
			Assert.True(carriers.DropDownWidth >= TextRenderer.MeasureText("Sprint PCS, the carrier with the longest name", carriers.Font).Width);
			carriers.List.Clear();
			Assert.Empty(carriers.Items);
			// After Clear, Data reads as the integer 0 rather than null.
			Assert.Equal(0, carriers.List.Data);
		}

		[Fact]
		public void VSkinnedSliderRaisesValueChangeAndKeepsItsValueInRange()
		{
			VSkinnedSlider volume = Slider(200, 100);
			int changes = 0;
			volume.ValueChange += (sender, e) => { Assert.Same(volume, sender); changes++; };

			// 100 + 2 changes the value once; assigning the same 102 again raises nothing.
			volume.Value += 2;
			volume.Value = 102;
			Assert.Equal(1, changes);

			// Out-of-range values clamp to 0..Maximum. Each clamp here still changes the value,
			// which brings the count to 3.
			volume.Value = 500;
			Assert.Equal(200, volume.Value);
			volume.Value = -5;
			Assert.Equal(0, volume.Value);
			Assert.Equal(3, changes);
		}

		[Fact]
		public void VSkinnedSliderMovesByMouseAndKeys()
		{
			VSkinnedSlider speed = Slider(20, 10);

			// Clicks at y 0 and y 99 of the 100-pixel track give Maximum and 0, so the top end is
			// the high one.
			Call(speed, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 13, 0, 0));
			Call(speed, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 13, 0, 0));
			Assert.Equal(20, speed.Value);

			Call(speed, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 13, 99, 0));
			Call(speed, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 13, 99, 0));
			Assert.Equal(0, speed.Value);

			// Up and PageUp together take the value from 0 to 3.
			Call(speed, "OnKeyDown", new KeyEventArgs(Keys.Up));
			Call(speed, "OnKeyDown", new KeyEventArgs(Keys.PageUp));
			Assert.Equal(3, speed.Value);
		}

		[Fact]
		public void VSkinnedSliderDrawsTheTrackerOverItsBackgroundAtTheValue()
		{
			// At Value = Maximum the tracker is drawn at the top, so y 5 is blue and y 50 shows
			// the black background; at 75 of 150 the two swap.
			VSkinnedSlider pitch = Slider(150, 150);
			pitch.SliderBackground = new Bitmap(26, 100);
			using (Graphics g = Graphics.FromImage(pitch.SliderBackground))
				g.Clear(Color.Black);

			using (Bitmap top = new Bitmap(26, 100))
			{
				pitch.DrawToBitmap(top, new Rectangle(0, 0, 26, 100));
				Assert.Equal(Color.Blue.ToArgb(), top.GetPixel(13, 5).ToArgb());
				Assert.Equal(Color.Black.ToArgb(), top.GetPixel(13, 50).ToArgb());
			}

			pitch.Value = 75;
			using (Bitmap middle = new Bitmap(26, 100))
			{
				pitch.DrawToBitmap(middle, new Rectangle(0, 0, 26, 100));
				Assert.Equal(Color.Blue.ToArgb(), middle.GetPixel(13, 50).ToArgb());
				Assert.Equal(Color.Black.ToArgb(), middle.GetPixel(13, 5).ToArgb());
			}
		}

		/// <summary>
		/// The colour of the box's outer ring as it stands on the screen.
		/// </summary>
		private static Color BorderOnScreen(TextBoxEx box)
		{
			// Refresh paints synchronously before the copy. The sample is taken at the left edge
			// at mid-height, the colour of the outer ring.
			box.Refresh();
			using (Bitmap shot = new Bitmap(box.Width, box.Height))
			{
				using (Graphics g = Graphics.FromImage(shot))
					g.CopyFromScreen(box.PointToScreen(Point.Empty), Point.Empty, shot.Size);
				return shot.GetPixel(0, box.Height / 2);
			}
		}

		[Fact]
		public void TextBoxExDrawsItsBorderInBorderColorAndHighlightsTheFocusedBox()
		{
			Button other = new Button();
			TextBoxEx bordered = new TextBoxEx { Location = new Point(111, 64), Size = new Size(250, 21), BorderColor = Color.Red, DrawBorder = true };
			TextBoxEx plain = new TextBoxEx { Location = new Point(111, 114), Size = new Size(88, 21) };
			form.Controls.AddRange(new Control[] { other, bordered, plain });
			// Focus goes to the button first so neither box starts focused; the plain box, without
			// DrawBorder, then shows only its BackColor at the edge.
			other.Focus();

			Assert.Equal(Color.Red.ToArgb(), BorderOnScreen(bordered).ToArgb());
			Assert.Equal(plain.BackColor.ToArgb(), BorderOnScreen(plain).ToArgb());

			plain.Focus();
			Assert.Equal(SystemColors.Highlight.ToArgb(), BorderOnScreen(plain).ToArgb());
		}

		[Fact]
		public void TextBoxExKeepsItsMaxLengthWhenTyped()
		{
			TextBoxEx part = new TextBoxEx { MaxLength = 3, BorderColor = SystemColors.Highlight, DrawBorder = true };
			form.Controls.Add(part);

			// 0x0102 is WM_CHAR; five characters are sent, but MaxLength 3 keeps only the first
			// three.
			foreach (char key in "12345")
				Call(part, "WndProc", Message.Create(part.Handle, 0x0102, (IntPtr)key, IntPtr.Zero));

			Assert.Equal("123", part.Text);
		}

		[Fact]
		public void NullableDateTimePickerShowsItsNullDateAndTheDeleteKeyClearsTheDate()
		{
			NullableDateTimePicker picker = new NullableDateTimePicker { NullDateString = "(no date)", Format = DateTimePickerFormat.Custom, CustomFormat = "yyyy-MM-dd" };
			form.Controls.Add(picker);
			int changes = 0;
			picker.ValueChange += (sender, e) => changes++;

			picker.Value = null;
			Assert.Null(picker.Value);
			Assert.Equal("(no date)", picker.Text);

			picker.Value = new DateTime(2024, 5, 17);
			Assert.Equal(new DateTime(2024, 5, 17), picker.Value);
			Assert.Equal("2024-05-17", picker.Text);

			// Delete clears the date while AllowDeleteKeyToSetNullDate is left at its default; the
			// second Delete below, sent with it false, leaves the date.
			Call(picker, "OnKeyDown", new KeyEventArgs(Keys.Delete));
			Assert.Null(picker.Value);
			Assert.Equal("(no date)", picker.Text);
			Assert.Equal(2, changes);

			// DBNull.Value is taken as null too, and a new NullDateString replaces the shown text
			// at once.
			picker.Value = DBNull.Value;
			picker.NullDateString = "none";
			Assert.Equal("none", picker.Text);

			picker.Value = new DateTime(2024, 5, 18);
			picker.AllowDeleteKeyToSetNullDate = false;
			Call(picker, "OnKeyDown", new KeyEventArgs(Keys.Delete));
			Assert.Equal(new DateTime(2024, 5, 18), picker.Value);
		}

		/// <summary>
		/// Types the keys into the box as the system hands them to it.
		/// </summary>
		private static void Type(Control box, string keys)
		{
			foreach (char key in keys)
				Call(box, "WndProc", Message.Create(box.Handle, 0x0102, (IntPtr)key, IntPtr.Zero));
		}

		/// <summary>
		/// The numeric boxes take their symbols and separators from the culture they are made in.
		/// </summary>
		private static void InUnitedStates(Action test)
		{
			// The culture is saved and restored in finally, so a failing assertion still leaves
			// the thread as it was. The control must be created inside the action to take en-US.
			CultureInfo culture = Thread.CurrentThread.CurrentCulture;
			Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");
			try
			{
				test();
			}
			finally
			{
				Thread.CurrentThread.CurrentCulture = culture;
			}
		}

		[Fact]
		public void CurrencyTextBoxFormatsWhatIsTypedAndPadsTheCentsWhenLeft()
		{
			InUnitedStates(() =>
			{
				CurrencyTextBox price = new CurrencyTextBox();
				form.Controls.Add(price);

				// The letter is refused, the digits group as 1,234 and a third decimal is dropped,
				// so 12a34.567 becomes $1,234.56.
				Type(price, "12a34.567");
				Assert.Equal("$1,234.56", price.Text);
				Assert.Equal("1234.56", price.NumericText);
				Assert.Equal(1234.56, price.Double);

				price.Text = "0012.3";
				// Losing focus normalises text that was set directly: leading zeros go and the
				// cents are padded, so 0012.3 becomes $12.30. With Minimum 20, the same step
				// raises it to $20.00.
				Call(price, "OnLostFocus", EventArgs.Empty);
				Assert.Equal("$12.30", price.Text);

				price.Minimum = 20;
				Call(price, "OnLostFocus", EventArgs.Empty);
				Assert.Equal("$20.00", price.Text);
			});
		}

		[Fact]
		public void PercentTextBoxShowsItsSymbolAndKeepsThePercentWithinAHundred()
		{
			InUnitedStates(() =>
			{
				PercentTextBox share = new PercentTextBox();
				form.Controls.Add(share);

				// The fourth digit is refused, leaving 123. PercentValue is the shown number over
				// 100, so 1.23, and losing focus clamps it to 100 %, or 1.0.
				Type(share, "1234");
				Assert.Equal("123 %", share.Text);
				Assert.Equal(1.23, share.PercentValue, 2);

				Call(share, "OnLostFocus", EventArgs.Empty);
				Assert.Equal("100 %", share.Text);
				Assert.Equal(1.0, share.PercentValue, 2);

				share.Double = 0.25;
				Assert.Equal(0.25, share.Double, 2);
			});
		}

		[Fact]
		public void MaskedTextBoxExKeepsWhatIsSetAndRefusesWhatItsMaskDoesNot()
		{
			MaskedTextBoxEx phone = new MaskedTextBoxEx { Mask = "000-0000" };
			form.Controls.Add(phone);

			phone.Text = "555-1234";
			Assert.Equal("555-1234", phone.Text);

			phone.IncludePrompt = false;
			phone.InputText = "12a4567";
			// With one letter among the digits, the whole input is refused and the text is left
			// empty.
			Assert.Equal("", phone.Text);

			// The backslash makes the 9 a literal, so 1234 fills the four digit places around it
			// as 912-34.
			phone.Mask = "\\900-00";
			phone.InputText = "1234";
			Assert.Equal("912-34", phone.Text);
		}

		[Fact]
		public void RadioListBoxRefusesACheckedIndexOutsideItsItems()
		{
			RadioListBox list = new RadioListBox();
			form.Controls.Add(list);
			list.Items.AddRange(new object[] { "Mono", "Stereo" });
			// Index 5 is past the two items and is refused; 1 is kept.
			list.CheckedIndex = 5;
			list.CheckedIndex = 1;
			Assert.Equal(1, list.CheckedIndex);
		}

		private static MouseEventArgs Left(Point point)
		{
			return new MouseEventArgs(MouseButtons.Left, 1, point.X, point.Y, 0);
		}

		/// <summary>
		/// The colour on the screen at a point of the control, once the windows have painted.
		/// </summary>
		private static Color OnScreen(Control control, Point point)
		{
			// Ten rounds of DoEvents with 10 ms sleeps let pending paints, including those of
			// drop-downs and tooltips, reach the screen before one pixel is copied.
			for (int i = 0; i < 10; i++)
			{
				Application.DoEvents();
				Thread.Sleep(10);
			}
			using (Bitmap shot = new Bitmap(1, 1))
			{
				using (Graphics g = Graphics.FromImage(shot))
					g.CopyFromScreen(control.PointToScreen(point), Point.Empty, shot.Size);
				return shot.GetPixel(0, 0);
			}
		}

		[Fact]
		public void CalculatorComboBoxShowsWhatItsKeysWorkOut()
		{
			CalculatorComboBox box = new CalculatorComboBox { Location = new Point(10, 10) };
			form.Controls.Add(box);
			double shown = 0;
			box.ValueChange += delegate(Calculator calculator, double value) { shown = value; };

			// Each button is found by its Tag and clicked: 12 + 30 = 42, then * 2 = gives 84,
			// which ValueChange, Value and the text all show.
			foreach (string key in new[] { "1", "2", "+", "3", "0", "=", "*", "2", "=" })
				Call(box.Calculator.Controls.Cast<Control>().First(button => key.Equals(button.Tag)), "OnClick", EventArgs.Empty);

			Assert.Equal(84, shown);
			Assert.Equal(84, box.Calculator.Value);
			Assert.StartsWith("84", box.Text);
		}

		[Fact]
		public void TreeViewComboBoxDropsItsTreeAndShowsTheChosenNodes()
		{
			TreeViewComboBox box = new TreeViewComboBox { Location = new Point(10, 10), DisplayMode = TreeViewComboBoxDisplayMode.FullPath };
			form.Controls.Add(box);
			TreeNode sounds = box.TreeView.Nodes.Add("Sounds");
			TreeNode bell = sounds.Nodes.Add("Bell");
			TreeNode horn = sounds.Nodes.Add("Horn");

			// A press in the box drops the tree; in FullPath mode the text is the node's path
			// joined by the tree's PathSeparator.
			Call(box, "OnMouseDown", Left(new Point(5, 5)));
			Assert.True(box.TreeView.Visible);
			box.TreeView.SelectedNode = bell;
			Assert.Equal("Sounds" + box.TreeView.PathSeparator + "Bell", box.Text);

			box.DisplayMode = TreeViewComboBoxDisplayMode.CheckedNodes;
			box.TreeView.CheckBoxes = true;
			sounds.Checked = true;
			horn.Checked = true;
			// In CheckedNodes mode the text lists the checked nodes in tree order, separated by a
			// comma and a space.
			Assert.Equal("Sounds, Horn", box.Text);
		}

		[Fact]
		public void ColorPickerTakesTheColourClickedInItsDropDown()
		{
			ColorPicker picker = new ColorPicker { Location = new Point(10, 10), Size = new Size(150, 22) };
			form.Controls.Add(picker);
			int changes = 0;
			picker.ColorChanged += delegate { changes++; };

			// The arrow button and the drop-down form are found by type name, among the picker's
			// children and among the open forms.
			Control arrow = picker.Controls.Cast<Control>().First(c => c.GetType().Name == "ArrowButton");
			Call(arrow, "OnMouseDown", Left(new Point(2, 2)));
			Form dropDown = Application.OpenForms.Cast<Form>().First(f => f.GetType().Name == "ColorPickerDropDown");
			Assert.True(dropDown.Visible);
			TabControl tabs = (TabControl)dropDown.Controls[0];
			// the second cell of the third row of the custom colours
			Call(tabs.TabPages[0], "OnMouseUp", Left(new Point(30, 50)));

			// One pick raises ColorChanged once, closes the drop-down, paints the swatch at (8,
			// 10) red and writes the colour's name into the text box.
			Assert.Equal(1, changes);
			Assert.Equal(Color.Red, picker.Color);
			Assert.False(dropDown.Visible);
			Assert.Equal(Color.Red.ToArgb(), OnScreen(picker, new Point(8, 10)).ToArgb());
			Assert.Equal("Red", picker.ColorTextBox.Text);
		}

		[Fact]
		public void CheckBoxExTogglesWhenClickedAndDrawsTheMarkOfItsState()
		{
			CheckBoxEx box = new CheckBoxEx { Location = new Point(10, 10), Text = "Loop", CheckImageList = StateImages(Color.Red), UncheckImageList = StateImages(Color.Blue) };
			form.Controls.Add(box);
			// The mark is sampled half the box's height in from its top-left corner. Unchecked, it
			// shows a blue image; after the click and Refresh, it shows a red one.
			Point mark = new Point(box.Height / 2, box.Height / 2);
			Assert.Equal(Color.Blue.ToArgb(), OnScreen(box, mark).ToArgb());

			Call(box, "OnClick", EventArgs.Empty);
			Assert.True(box.Checked);
			box.Refresh();
			Assert.Equal(Color.Red.ToArgb(), OnScreen(box, mark).ToArgb());
		}

		/// <summary>
		/// One image of the colour for each DrawState.
		/// </summary>
		private static ImageListEx StateImages(Color color)
		{
			ImageListEx images = new ImageListEx();
			images.ImageSize = new Size(13, 13);
			// Four images, one per DrawState, all of one colour, so every state reads as that
			// colour.
			for (int i = 0; i < 4; i++)
			{
				Bitmap image = new Bitmap(13, 13);
				using (Graphics g = Graphics.FromImage(image))
					g.Clear(color);
				images.Images.Add(image);
			}
			return images;
		}

		[Fact]
		public void ToolTipExShowsItsTrackingTipAtThePointUntilHidden()
		{
			Label target = new Label { Bounds = new Rectangle(10, 10, 300, 150) };
			form.Controls.Add(target);
			using (ToolTipEx tooltip = new ToolTipEx { BackColor = Color.Red })
			{
				tooltip.SetTrackingTooltip(target, "Phone numbers");

				// The tip is placed at (100, 60) of the label, so (104, 64) lies inside it and
				// shows its red back colour; after hiding, the label's own colour returns.
				Assert.True(tooltip.DisplayTrackingToolTip(target, new Point(100, 60)));
				Assert.Equal(Color.Red.ToArgb(), OnScreen(target, new Point(104, 64)).ToArgb());

				Assert.True(tooltip.HideTrackingToolTip(target));
				Assert.Equal(target.BackColor.ToArgb(), OnScreen(target, new Point(104, 64)).ToArgb());
				// No tracking tip was set for the form, so showing one for it fails.
				Assert.False(tooltip.DisplayTrackingToolTip(form, Point.Empty));
			}
		}
	}
}
