using System;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using SharpLibrary.WinControls;
using Xunit;

namespace SharpLibrary.Tests
{
	/// <summary>
	/// The groups of controls the other tests leave (calculator, drop-down hosts, colour
	/// picking, buttons, tooltips), on a shown form, used the way a user uses them.
	/// </summary>
	public class GroupsTests : IDisposable
	{
		private readonly Form form = new Form { ClientSize = new Size(400, 200), StartPosition = FormStartPosition.Manual, Location = Point.Empty };

		public GroupsTests()
		{
			form.Show();
		}

		public void Dispose()
		{
			form.Dispose();
		}

		private static void Call(Control control, string method, params object[] args)
		{
			control.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance, null, args.Select(a => a.GetType()).ToArray(), null).Invoke(control, args);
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

			Call(box, "OnMouseDown", Left(new Point(5, 5)));
			Assert.True(box.TreeView.Visible);
			box.TreeView.SelectedNode = bell;
			Assert.Equal("Sounds" + box.TreeView.PathSeparator + "Bell", box.Text);

			box.DisplayMode = TreeViewComboBoxDisplayMode.CheckedNodes;
			box.TreeView.CheckBoxes = true;
			sounds.Checked = true;
			horn.Checked = true;
			Assert.Equal("Sounds, Horn", box.Text);
		}

		[Fact]
		public void ColorPickerTakesTheColourClickedInItsDropDown()
		{
			ColorPicker picker = new ColorPicker { Location = new Point(10, 10), Size = new Size(150, 22) };
			form.Controls.Add(picker);
			int changes = 0;
			picker.ColorChanged += delegate { changes++; };

			Control arrow = picker.Controls.Cast<Control>().First(c => c.GetType().Name == "ArrowButton");
			Call(arrow, "OnMouseDown", Left(new Point(2, 2)));
			Form dropDown = Application.OpenForms.Cast<Form>().First(f => f.GetType().Name == "ColorPickerDropDown");
			Assert.True(dropDown.Visible);
			TabControl tabs = (TabControl)dropDown.Controls[0];
			// the second cell of the third row of the custom colours
			Call(tabs.TabPages[0], "OnMouseUp", Left(new Point(30, 50)));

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

				Assert.True(tooltip.DisplayTrackingToolTip(target, new Point(100, 60)));
				Assert.Equal(Color.Red.ToArgb(), OnScreen(target, new Point(104, 64)).ToArgb());

				Assert.True(tooltip.HideTrackingToolTip(target));
				Assert.Equal(target.BackColor.ToArgb(), OnScreen(target, new Point(104, 64)).ToArgb());
				Assert.False(tooltip.DisplayTrackingToolTip(form, Point.Empty));
			}
		}
	}
}
