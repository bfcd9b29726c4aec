using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using SharpLibrary.Designers;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A ComboBoxBase of colour names, each drawn with a swatch of its colour.
	/// </summary>
	[ToolboxItem(true), Designer(typeof(ColorComboBoxDesigner))]
	public class ColorComboBox : ComboBoxBase
	{
		public ColorComboBox()
		{
			DropDownStyle = ComboBoxStyle.DropDownList;
		}

		/// <summary>
		/// The names of the colours listed.
		/// </summary>
		[Editor(typeof(ColorComboBoxEditor), typeof(UITypeEditor)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public new ComboBox.ObjectCollection Items
		{
			get { return base.Items; }
		}

		protected override void DrawComboBoxItem(Graphics g, Rectangle bounds, int index, bool selected, bool editSel)
		{
			base.DrawComboBoxItem(g, bounds, index, selected, editSel);
			DrawColorItem(g, bounds, index);
		}

		private void DrawColorItem(Graphics g, Rectangle bounds, int index)
		{
			if (index < 0 || index >= Items.Count)
				return;
			ColorListBox.DrawColorName(g, bounds, GetItemString(index), Font, Enabled ? ForeColor : DisableTextColor);
		}
	}
}
