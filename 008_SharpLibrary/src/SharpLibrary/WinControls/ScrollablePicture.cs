using System.ComponentModel;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A picture in a scrollable area. Its enums and delegate name it; no file uses more of it.
	/// </summary>
	[ToolboxItem(true)]
	public class ScrollablePicture : ScrollableControl
	{
	}
}
