using System.ComponentModel;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The library's radio button, as the tool bar item editors place them. Its property enum and
	/// delegate name it; what the editors use of it is the RadioButton's own.
	/// </summary>
	[ToolboxItem(true)]
	public class RadioButtonEx : RadioButton
	{
	}
}
