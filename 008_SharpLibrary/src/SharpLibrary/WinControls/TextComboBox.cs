using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A ComboBoxBase of text items. Its List keeps a data value with each name and gives the
	/// data of the selected one.
	/// </summary>
	[ToolboxItem(true)]
	public class TextComboBox : ComboBoxBase
	{
		private eList list;

		public TextComboBox()
		{
			list = new eList(this);
		}

		/// <summary>
		/// The names of the items with their data.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public eList List
		{
			get { return list; }
		}

		/// <summary>
		/// Completes the typed text from the file system while set.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), DefaultValue(false), Description("Enable auto complete support for the TextBoxEx control")]
		public virtual bool ShellAutoComplete
		{
			get { return AutoCompleteSource == AutoCompleteSource.FileSystem; }
			set
			{
				AutoCompleteSource = value ? AutoCompleteSource.FileSystem : AutoCompleteSource.None;
				AutoCompleteMode = value ? AutoCompleteMode.SuggestAppend : AutoCompleteMode.None;
			}
		}

		protected override void DrawComboBoxItem(Graphics g, Rectangle bounds, int index, bool selected, bool editSel)
		{
			base.DrawComboBoxItem(g, bounds, index, selected, editSel);
			DrawItemText(g, bounds, index);
		}

		protected override void DrawDisableState()
		{
			base.DrawDisableState();
			using (Graphics g = CreateGraphics())
			{
				DrawItemText(g, GetTextBounds(), SelectedIndex);
			}
		}

		private Rectangle GetTextBounds()
		{
			Rectangle bounds = ClientRectangle;
			bounds.Inflate(-3, -3);
			bounds.Width -= SystemInformation.VerticalScrollBarWidth;
			return bounds;
		}

		private void DrawItemText(Graphics g, Rectangle bounds, int index)
		{
			if (index < 0 || index >= Items.Count)
				return;

			Color textColor = Enabled ? ForeColor : DisableTextColor;
			TextRenderer.DrawText(g, GetItemString(index), Font, bounds, textColor,
				TextFormatFlags.SingleLine | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
		}
	}
}
