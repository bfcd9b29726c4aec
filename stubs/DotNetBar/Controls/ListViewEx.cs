// Stand-in for DevComponents.DotNetBar.Controls.ListViewEx: a Windows Forms list view with the
// border style that the designer code sets.
using System.Windows.Forms;

namespace DevComponents.DotNetBar.Controls
{
	public class ListViewEx : ListView
	{
		private readonly ElementStyle border = new ElementStyle();

		public ElementStyle Border { get { return border; } }
	}
}
