/*
 * Holds one layout column's index, width and left offset, and its panel collection, which starts
 * empty.
 */
using System.Windows.Forms;

using SharpLibrary.WinControls;
using SharpLibrary.Collections;

namespace SharpLibrary.WinControls
{
	public class DragPanelLayoutColumn
	{
		public int index;

		public DragPanelCollection Panels;

		public int width;

		public int left;


		public DragPanelLayoutColumn()
		{
			this.Panels = new DragPanelCollection();
		}
	}
}
