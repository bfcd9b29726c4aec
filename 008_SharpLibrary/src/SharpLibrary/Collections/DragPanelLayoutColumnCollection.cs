/*
 * Keeps an ordered list of drag-panel columns and works over every panel in them. ResizeColumns
 * lays the columns out left to right. RecalcIndexes copies each column's index, and each panel's
 * position within its column, onto the panels. GetPanelAtPoint hit-tests the panels. Add stamps
 * the column's list position onto it, and RecalcIndexes later passes that value on to the column's
 * panels.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using SharpLibrary.WinControls;
using System.Windows.Forms;

namespace SharpLibrary.Collections
{
	[TypeConverterAttribute(typeof(SharpLibrary.WinControls.DragPanelLayoutColumn))]
	public class DragPanelLayoutColumnCollection : CollectionBaseEx
	{
		public DragPanelLayoutColumnCollection()
		{
		}

		/// <summary>
		/// Returns the new list position, which also becomes the column's index.
		/// </summary>
		public int Add(DragPanelLayoutColumn panel)
		{
			int ind = this.List.Add(panel);
			panel.index = ind;
			return ind;
		}
		public void ResizeColumns()
		{
			DragPanelLayoutColumn prev = null;
			foreach (DragPanelLayoutColumn col in List)
			{
				int maxWidth = 0;
				int leftDiff = 0;
				// A column's width is its widest panel, and an empty column gets width 0. leftDiff
				// ends up as the last panel's parent display-rectangle left edge.
				foreach (DragPanel p in col.Panels)
				{
					if (maxWidth < p.Width)
						maxWidth = p.Width;
					leftDiff = p.Parent.DisplayRectangle.Left;
				}
				col.width = maxWidth;
				// Columns are packed with a 10-pixel gap, so widths 100 and 80 give lefts 10 and
				// 120.
				if (prev != null)
					col.left = (prev.left + prev.width) + 10;
				else
					col.left = 10;
				// Panels are offset by the parent's display left so they follow a scrolled display
				// area.
				foreach (DragPanel p in col.Panels)
					p.Left = col.left + leftDiff;
				int sp = col.left;
				col.Panels.RepositionPanels();
				prev = col;
			}
		}
		public void RecalcIndexes()
		{
			foreach (DragPanelLayoutColumn col in List)
				foreach (DragPanel p in col.Panels)
				{
					p.pindex = col.Panels.IndexOf(p);
					p.cindex = col.index;
				}
		}
		public DragPanel GetPanelAtPoint(Point p)
		{
			return GetPanelAtPoint(p, null);
		}
		/// <summary>
		/// Bounds are shifted one pixel up and left. When panels overlap, the last one found in
		/// column-then-panel order wins, and null comes back if no panel contains the point.
		/// ignorePanel lets a caller skip one panel, such as the one being moved.
		/// </summary>
		public DragPanel GetPanelAtPoint(Point p, DragPanel ignorePanel)
		{
			DragPanel ret = null;
			foreach (DragPanelLayoutColumn col in List)
				foreach (DragPanel panel in col.Panels)
				{
					if (panel != ignorePanel)
						if (new Rectangle(panel.Left - 1, panel.Top - 1, panel.Width, panel.Height).Contains(p))
							ret = panel;
				}
			return ret;
		}
		public void DeselectPanels()
		{
			foreach (DragPanelLayoutColumn col in List)
				foreach (DragPanel panel in col.Panels)
					panel.Selected = false;
		}
		public void AddRange(DragPanelLayoutColumn[] panels)
		{
			for (int i = 0; i < panels.Length; i++)
				Add((DragPanelLayoutColumn)panels[i]);
		}
		/// <summary>
		/// Removing a column that is not in the list does nothing.
		/// </summary>
		public void Remove(DragPanelLayoutColumn panel)
		{
			if (List.Contains(panel))
				List.Remove(panel);
		}

		public void Insert(int index, DragPanelLayoutColumn panel)
		{
			List.Insert(index, panel);
		}

		public bool Contains(DragPanelLayoutColumn panel)
		{
			return (List.Contains(panel));
		}

		public DragPanelLayoutColumn this[int index]
		{
			get
			{
				// A negative or too-large index throws instead of returning null.
				if (index >= this.Count || index < 0)
				{
					throw new IndexOutOfRangeException("The supplied index is out of range");
				}
				return (List[index] as DragPanelLayoutColumn);
			}
		}
		public int IndexOf(DragPanelLayoutColumn panel)
		{
			return List.IndexOf(panel);
		}
	}
}
