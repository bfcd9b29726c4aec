using System.Drawing;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Draws the selected item of a list in a look of the caller's own; a program hands one to
	/// ComboBoxBase.EnhancedSelection or CheckedListBoxEx.
	/// </summary>
	public abstract class EnhancedSelection
	{
		public abstract void DrawSelection(Graphics g, Rectangle bounds, bool selected);
	}
}
