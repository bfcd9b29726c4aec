/*
 * A modal dialog for building an ordered colour list. The caller fills FromColorListBox and
 * ToColorListBox, shows the dialog, and reads ToColorListBox after OK. The arrow buttons and
 * double-clicks all go through Move, which shifts the selected entry from one list to the other.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Picks a list of colours: the colours are moved with the arrow buttons from the available
	/// ones (FromColorListBox) to the chosen ones (ToColorListBox), in order.
	/// </summary>
	public class ColorEditorDlg : Form
	{
		private ColorListBox fromColorListBox = new ColorListBox();
		private ColorListBox toColorListBox = new ColorListBox();

		public ColorEditorDlg()
		{
			Text = "Colors";
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MinimizeBox = MaximizeBox = ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new Size(420, 300);

			fromColorListBox.Bounds = new Rectangle(8, 8, 170, 250);
			toColorListBox.Bounds = new Rectangle(242, 8, 170, 250);
			fromColorListBox.DoubleClick += new EventHandler(OnAdd);
			toColorListBox.DoubleClick += new EventHandler(OnRemove);

			// The arrow buttons reuse the double-click handlers, so either gesture moves the same
			// selected item in the same direction.
			Button add = NewButton(">", new Rectangle(186, 100, 48, 24), new EventHandler(OnAdd));
			Button remove = NewButton("<", new Rectangle(186, 130, 48, 24), new EventHandler(OnRemove));
			// OK and Cancel get no click handler. Their DialogResult alone closes a modal dialog,
			// and AcceptButton and CancelButton map Enter and Esc to them.
			Button ok = NewButton("OK", new Rectangle(256, 268, 75, 24), null);
			Button cancel = NewButton("Cancel", new Rectangle(337, 268, 75, 24), null);
			ok.DialogResult = DialogResult.OK;
			cancel.DialogResult = DialogResult.Cancel;
			AcceptButton = ok;
			CancelButton = cancel;

			Controls.AddRange(new Control[] { fromColorListBox, toColorListBox, add, remove, ok, cancel });
		}

		/// <summary>
		/// The colours that can be chosen.
		/// </summary>
		public ColorListBox FromColorListBox
		{
			get { return fromColorListBox; }
		}

		/// <summary>
		/// The colours chosen.
		/// </summary>
		public ColorListBox ToColorListBox
		{
			get { return toColorListBox; }
		}

		private static Button NewButton(string text, Rectangle bounds, EventHandler click)
		{
			Button button = new Button();
			button.Text = text;
			button.Bounds = bounds;
			if (click != null)
				button.Click += click;
			return button;
		}

		private void OnAdd(object sender, EventArgs e)
		{
			Move(fromColorListBox, toColorListBox);
		}

		private void OnRemove(object sender, EventArgs e)
		{
			Move(toColorListBox, fromColorListBox);
		}

		/// <summary>
		/// Appends the selected item to the end of the target, so the chosen list keeps the order
		/// of picking. It then reselects the item there so the opposite arrow can move it straight
		/// back. With nothing selected it does nothing.
		/// </summary>
		private static void Move(ListBox from, ListBox to)
		{
			object item = from.SelectedItem;
			if (item == null)
				return;
			from.Items.Remove(item);
			to.Items.Add(item);
			to.SelectedItem = item;
		}
	}
}
