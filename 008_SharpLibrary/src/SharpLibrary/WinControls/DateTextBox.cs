using System.ComponentModel;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The date counterpart of TimeTextBox, which the text box designer treats alike. No file
	/// uses more of it.
	/// </summary>
	[ToolboxItem(true)]
	public class DateTextBox : ButtonTextBox
	{
	}
}
