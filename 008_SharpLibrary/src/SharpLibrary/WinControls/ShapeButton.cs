using System.ComponentModel;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A button shaped by its images. Its property enum and delegate name it; no file uses more
	/// of it.
	/// </summary>
	[ToolboxItem(true)]
	public class ShapeButton : ButtonEx
	{
	}
}
