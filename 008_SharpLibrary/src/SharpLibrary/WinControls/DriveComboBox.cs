using System.ComponentModel;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A combo box of the machine's drives, as tool bar items hold it. No file uses more of it.
	/// </summary>
	[ToolboxItem(true)]
	public class DriveComboBox : ComboBoxBase
	{
	}
}
