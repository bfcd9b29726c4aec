using System.Collections;
using SharpLibrary.Menus;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// The items of a PopupMenu or of a sub menu, in the order they are shown.
	/// </summary>
	public class PopupMenuItemCollection : CollectionBase
	{
		public PopupMenuItem this[int index]
		{
			get { return (PopupMenuItem)InnerList[index]; }
		}

		public int Add(PopupMenuItem item)
		{
			return List.Add(item);
		}

		public void AddRange(PopupMenuItem[] items)
		{
			foreach (PopupMenuItem item in items)
				Add(item);
		}

		public void Insert(int index, PopupMenuItem item)
		{
			List.Insert(index, item);
		}

		public void Remove(PopupMenuItem item)
		{
			List.Remove(item);
		}

		public bool Contains(PopupMenuItem item)
		{
			return List.Contains(item);
		}

		public int IndexOf(PopupMenuItem item)
		{
			return List.IndexOf(item);
		}
	}
}
