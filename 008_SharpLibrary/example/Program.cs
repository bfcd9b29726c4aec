/*
 * Builds one demo form in code and runs it. A four-column table fills the form. Each control on
 * show is set up and wired to its buttons or items, then added after a label naming its group, and
 * that same name becomes its tooltip. The controls and their group names sit together in one flat
 * array that is read in pairs. A single popup menu is shared by the form and the table, and it
 * opens at the cursor when the right mouse button is released.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.Menus;
using SharpLibrary.WinControls;

namespace SharpLibrary.Example
{
	/// <summary>
	/// The example of the controls library: one control of each group on a form, each with its
	/// group's name as its tooltip; a right click on the form opens a popup menu.
	/// </summary>
	internal static class Program
	{
		/// <summary>
		/// Windows Forms needs a single-threaded apartment on its UI thread for features such as
		/// the clipboard and drag and drop.
		/// </summary>
		[STAThread]
		private static void Main()
		{
			Form form = new Form { Text = "SharpLibrary: right click for the popup menu, rest the mouse on a control for its group", ClientSize = new Size(680, 500) };
			TableLayoutPanel table = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 4, AutoScroll = true };
			form.Controls.Add(table);
			ToolTipEx tooltip = new ToolTipEx { ShowAlways = true };

			ButtonTextBox text = new ButtonTextBox { Width = 200 };
			ButtonEx fill = new ButtonEx { StockImage = StockImage.Ellipse };
			// The anonymous handler captures text, so clicking the button writes into the box that
			// hosts that button.
			fill.Click += delegate { text.Text = "Filled by its button"; };
			text.Buttons.Add(fill);

			ButtonNumericUpDown number = new ButtonNumericUpDown { Width = 200, Value = 42 };
			ButtonEx reset = new ButtonEx { StockImage = StockImage.Close };
			reset.Click += delegate { number.Value = 0; };
			number.Buttons.Add(reset);

			CheckComboBox colours = new CheckComboBox { Width = 200 };
			colours.Items.AddRange(new object[] { "Red", "Green", "Blue" });

			TreeViewComboBox tree = new TreeViewComboBox { Width = 200 };
			tree.TreeView.Nodes.Add("Sounds").Nodes.AddRange(new TreeNode[] { new TreeNode("Applause"), new TreeNode("Bell") });

			ListViewEx list = new ListViewEx { Size = new Size(200, 90) };
			list.Columns.Add("Track", 110);
			list.Columns.Add("Length", 70);
			list.SetColumnSortFormat(1, SortedListViewFormatType.Numeric);
			foreach (string[] row in new string[][] { new[] { "Bell", "3" }, new[] { "Applause", "12" }, new[] { "Horn", "7" } })
				list.Items.Add(new ListViewItem(row));

			TabControlEx tabs = new TabControlEx { Size = new Size(200, 90) };
			tabs.TabPages.Add(new TabPageEx("Phone") { TabTooltip = "Phone numbers" });
			tabs.TabPages.Add(new TabPageEx("SMS") { TabTooltip = "Text messages" });

			GroupBoxEx group = new GroupBoxEx { Text = "Group", Size = new Size(200, 60) };

			PopupMenu menu = new PopupMenu();
			menu.MenuItems.Add(new PopupMenuItem { Text = "Copy" });
			menu.MenuItems.Add(new PopupMenuItem { Text = "Paste" });
			form.MouseUp += delegate(object sender, MouseEventArgs e)
			{
				if (e.Button == MouseButtons.Right)
					menu.Show(form, e.Location);
			};
			// The table is docked to fill the form and covers it, so the form's own handler would
			// seldom see a click. The table needs a handler of its own, and it passes itself
			// because e.Location is relative to the table.
			table.MouseUp += delegate(object sender, MouseEventArgs e)
			{
				if (e.Button == MouseButtons.Right)
					menu.Show(table, e.Location);
			};

			object[] groups =
			{
				"Text entry", text,
				"Numeric entry", number,
				"Calculator", new CalculatorComboBox { Width = 200 },
				"Combo box", colours,
				"Drop-down host", tree,
				"Date and time", new TimePicker(),
				"Colour picking", new ColorPicker { Width = 200, Color = Color.SteelBlue },
				"List", list,
				"Check box", new CheckBoxEx { Text = "Loop the track", Checked = true },
				"Slider", new HFloatSkinnedSlider { Width = 200 },
				"Tabs", tabs,
				"Panel", group,
			};
			// The loop steps by two: groups[i] is the label text and groups[i + 1] its control, so
			// the array must keep an even length. Its 24 entries give 12 label and control pairs,
			// two pairs to a row of the four columns.
			for (int i = 0; i < groups.Length; i += 2)
			{
				Control control = (Control)groups[i + 1];
				table.Controls.Add(new Label { Text = (string)groups[i], AutoSize = true });
				table.Controls.Add(control);
				tooltip.SetTooltip(control, (string)groups[i]);
			}
			// Runs the message loop and returns only when the form is closed.
			Application.Run(form);
		}
	}
}
