using System.ComponentModel;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The library's scroll bar. Its enums and delegates name it; no file uses more of it.
	/// </summary>
	[ToolboxItem(false)]
	public class ScrollBarEx : Control
	{
	}

	/// <summary>
	/// A vertical scroll bar that its designer can hand the messages it receives at design time.
	/// </summary>
	[ToolboxItem(true), Designer("SharpLibrary.Designers.VScrollBarExDesigner")]
	public class VScrollBarEx : VScrollBar
	{
		internal void PassMsg(ref Message m)
		{
			WndProc(ref m);
		}
	}
}
