using System.Windows.Forms.Design;

namespace SharpLibrary.Designers
{
	/// <summary>
	/// Designer for TabPageEx: a page holds controls dropped on it and is placed by its tab
	/// control, so it can be neither moved nor resized on its own.
	/// </summary>
	internal class TabPageExDesigner : ScrollableControlDesigner
	{
		public override SelectionRules SelectionRules
		{
			get { return SelectionRules.Visible | SelectionRules.Locked; }
		}
	}
}
