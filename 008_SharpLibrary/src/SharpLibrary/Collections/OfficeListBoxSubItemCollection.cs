using System;
using SharpLibrary.WinControls;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// The sub-items of an OfficeListBoxItem; each one added is given the item as its owner.
	/// </summary>
	public class OfficeListBoxSubItemCollection : CollectionBaseEx
	{
		private OfficeListBoxItem ownerItem;

		public OfficeListBoxSubItemCollection(OfficeListBoxItem ownerItem)
		{
			this.ownerItem = ownerItem;
		}

		public OfficeListBoxSubItem this[int index]
		{
			get { return (OfficeListBoxSubItem)List[index]; }
		}

		public int Add(OfficeListBoxSubItem subItem)
		{
			subItem.OwnerItem = ownerItem;
			return List.Add(subItem);
		}

		public bool Contains(OfficeListBoxSubItem subItem)
		{
			return List.Contains(subItem);
		}

		public void Remove(OfficeListBoxSubItem subItem)
		{
			List.Remove(subItem);
		}
	}
}
