// Stand-in for DevComponents.DotNetBar.ButtonX: a Windows Forms button.
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
	public class ButtonX : Button
	{
	}
}
