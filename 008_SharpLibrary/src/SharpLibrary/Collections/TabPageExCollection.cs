using System;
using System.Collections;
using SharpLibrary.WinControls;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// The pages of a TabControlEx. A page added here becomes a child of the tab control; a page
	/// removed leaves it, and the control picks the page to select in its place.
	/// </summary>
	public class TabPageExCollection : CollectionBase
	{
		private TabControlEx owner;
		private int selectedAfterRemove = -1;

		public TabPageExCollection(TabControlEx owner)
		{
			this.owner = owner;
		}

		public TabPageEx this[int index]
		{
			get { return (TabPageEx)InnerList[index]; }
		}

		public int Add(TabPageEx page)
		{
			return List.Add(page);
		}

		public void AddRange(TabPageEx[] pages)
		{
			foreach (TabPageEx page in pages)
				Add(page);
		}

		public void Insert(int index, TabPageEx page)
		{
			List.Insert(index, page);
		}

		public void Remove(TabPageEx page)
		{
			if (List.Contains(page))
				List.Remove(page);
		}

		public bool Contains(TabPageEx page)
		{
			return List.Contains(page);
		}

		public int IndexOf(TabPageEx page)
		{
			return List.IndexOf(page);
		}

		protected override void OnInsertComplete(int index, object value)
		{
			owner.OnTabPageInserted(index, (TabPageEx)value);
		}

		/// <summary>
		/// The page to select after the removal is found while the page still stands in the list.
		/// </summary>
		protected override void OnRemove(int index, object value)
		{
			selectedAfterRemove = owner.GetSelectedIndexAfterRemoving(index);
		}

		protected override void OnRemoveComplete(int index, object value)
		{
			owner.OnTabPageRemoved(index, (TabPageEx)value, selectedAfterRemove);
		}

		protected override void OnClear()
		{
			foreach (TabPageEx page in InnerList)
				owner.OnTabPageRemoved(-1, page, -1);
		}

		protected override void OnClearComplete()
		{
			owner.OnTabPageRemoved(-1, null, -1);
		}
	}
}
