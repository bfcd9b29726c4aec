using System.Collections;
using SharpLibrary.WinControls;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// The panels of a column of a DragPanelLayout, top to bottom. While a layout is loaded a
	/// slot may hold null until its panel arrives.
	/// </summary>
	public class DragPanelCollection : CollectionBase
	{
		public DragPanel this[int index]
		{
			get { return (DragPanel)InnerList[index]; }
		}

		public int Add(DragPanel panel)
		{
			return InnerList.Add(panel);
		}

		public void Insert(int index, DragPanel panel)
		{
			InnerList.Insert(index, panel);
		}

		/// <summary>
		/// Removes the first slot that holds the panel (or null).
		/// </summary>
		public void Remove(DragPanel panel)
		{
			InnerList.Remove(panel);
		}

		public bool Contains(DragPanel panel)
		{
			return InnerList.Contains(panel);
		}

		public int IndexOf(DragPanel panel)
		{
			return InnerList.IndexOf(panel);
		}

		/// <summary>
		/// Stacks the panels down their column: 10 pixels from the top of the layout's scrolled
		/// area, then 10 pixels apart.
		/// </summary>
		public void RepositionPanels()
		{
			int top = 10;
			foreach (DragPanel panel in InnerList)
			{
				if (panel == null)
					continue;
				int scroll = panel.Parent != null ? panel.Parent.DisplayRectangle.Top : 0;
				panel.Top = top + scroll;
				top += panel.Height + 10;
			}
		}
	}
}
