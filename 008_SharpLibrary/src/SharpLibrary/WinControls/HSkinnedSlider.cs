using System.ComponentModel;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The horizontal skinned slider, as tool bar items hold it: HCustomSkinnedSlider's
	/// horizontal tracker with its default settings.
	/// </summary>
	[ToolboxItem(true)]
	public class HSkinnedSlider : HCustomSkinnedSlider
	{
	}
}
