using System.ComponentModel;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The navigation bar that NavigationBarPropertyChangeEventHandler and
	/// NavigationBarSelectedPanelIndexChangeEventHandler report on; no file uses more of it.
	/// </summary>
	[ToolboxItem(true)]
	public class NavigationBar : Control
	{
	}

	/// <summary>
	/// A panel of a NavigationBar, the sender of NavigationPanelPropertyChangeEventHandler.
	/// </summary>
	[ToolboxItem(false)]
	public class NavigationPanel : Panel
	{
	}

	/// <summary>
	/// A sub panel of a NavigationPanel, the sender of NavigationSubPanelPropertyChangeEventHandler.
	/// </summary>
	[ToolboxItem(false)]
	public class NavigationSubPanel : Panel
	{
	}
}
