/*
 * Holds the items of a MultilineListBox. Each added item is attached to the owning list box, and
 * an item with blank text takes its design-time site name. Whenever the owner's Sorting is not
 * None, the list is kept in sorted order. Adds and inserts pass through SetName and then either a
 * plain append or one of the SortedAdd overloads, which rebuild the inner list around Array.Sort.
 * Every change ends in RaiseChanged, whose raiseChanged flag lets AddRange send one Changed
 * notification for a whole batch. Removals also raise the internal ItemRemoved event with the
 * position the item held.
 */
#region

using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using SharpLibrary.WinControls;

#endregion

namespace SharpLibrary.Collections
{
    #region MultilineListBoxItemCollection

    [TypeConverter(typeof (MultilineListBoxItemCollectionConverter))]
    public class MultilineListBoxItemCollection : CollectionBaseEx, IList
    {
        /// <summary>
        /// Set to false only for the length of AddRange, so the Changed event for each single item
        /// is held back; RaiseChanged checks it.
        /// </summary>
        private bool raiseChanged = true;
        /// <summary>
        /// Stays null when the collection is built with the parameterless constructor; every use
        /// checks it, and with no owner the items are neither reparented nor sorted.
        /// </summary>
        private MultilineListBox ownerList;


        public MultilineListBoxItemCollection()
        {
        }

        public MultilineListBoxItemCollection(MultilineListBox ownerList)
        {
            this.ownerList = ownerList;
        }

        public MultilineListBoxItem this[int index]
        {
            get { return (MultilineListBoxItem) InnerList[index]; }
        }

        public MultilineListBox OwnerList
        {
            get { return ownerList; }
        }


        public void Clear()
        {
            base.Clear();
            RaiseChanged();
        }

        /// <summary>
        /// Returns -1 for null and the existing index for an item already present, so duplicates
        /// are never stored. With sorting on, the returned index is where the item lands after
        /// sorting, not the end of the list.
        /// </summary>
        public int Add(MultilineListBoxItem item)
        {
            if (item == null)
                return -1;

            if (Contains(item))
                return IndexOf(item);

            if (ownerList != null)
                item.ParentListBox = ownerList;

            SetName(item);
            int index = -1;

            if ((ownerList != null) && (ownerList.Sorting != SortOrder.None))
                index = SortedAdd(item);
            else
                index = InnerList.Add(item);

            RaiseChanged();

            return index;
        }

        public void AddRange(MultilineListBoxItem[] items)
        {
            raiseChanged = false;

            // The sorted branch rebuilds and sorts the list once for the whole batch rather than
            // once per item.
            if ((ownerList != null) && (ownerList.Sorting != SortOrder.None))
                SortedAdd(items);
            else
                for (int i = 0; i < items.Length; i++)
                    Add(items[i]);

            // Restored before the final call so that this single Changed reaches listeners.
            raiseChanged = true;
            RaiseChanged();
        }


        public bool Contains(MultilineListBoxItem item)
        {
            return InnerList.Contains(item);
        }

        public int IndexOf(MultilineListBoxItem item)
        {
            return InnerList.IndexOf(item);
        }

        public void Remove(MultilineListBoxItem item)
        {
            bool removed = false;
            int itemIndex = -1;

            if (InnerList.Contains(item))
            {
                // The index is read before removal so ItemRemoved reports the position the item
                // held, for example 2 for the third item.
                itemIndex = IndexOf(item);
                removed = true;
                InnerList.Remove(item);
            }

            RaiseChanged();

            if ((removed == true) && (ItemRemoved != null))
                ItemRemoved(this, item, itemIndex);
        }


        #region IList Members

        int IList.Add(object value)
        {
            return Add((MultilineListBoxItem) value);
        }

        public void Insert(int index, MultilineListBoxItem item)
        {
            if (ownerList != null)
                item.ParentListBox = ownerList;

            SetName(item);

            // With sorting on, the index argument is not used and the item goes to its sorted
            // place.
            if ((ownerList != null) && (ownerList.Sorting != SortOrder.None))
                SortedAdd(item);
            else
                InnerList.Insert(index, item);

            RaiseChanged();
        }

        bool IList.Contains(object value)
        {
            return Contains((MultilineListBoxItem) value);
        }

        int IList.IndexOf(object value)
        {
            return IndexOf((MultilineListBoxItem) value);
        }

        void IList.Remove(object value)
        {
            Remove((MultilineListBoxItem) value);
        }

        #endregion

        private void SetName(MultilineListBoxItem item)
        {
            // An item with no text takes the name its ISite gives it, such as a name assigned by
            // the designer; without a site the text stays empty.
            if ((item.Text == string.Empty) || (item.Text == ""))
            {
                ISite site = item.Site;
                if (site != null)
                    item.Text = site.Name;
            }
        }


        private int SortedAdd(MultilineListBoxItem item)
        {
            if (ownerList != null)
                item.ParentListBox = ownerList;

            // Example: with 3 items the array has 4 slots. The three items are copied in and the
            // new item goes in the last slot. The array is then sorted by the items' own
            // comparison, and the list is refilled from it.
            MultilineListBoxItem[] arr = new MultilineListBoxItem[InnerList.Count + 1];
            InnerList.CopyTo(arr, 0);
            InnerList.Clear();
            arr[arr.Length - 1] = item;
            Array.Sort(arr);
            InnerList.AddRange(arr);
            // The position is looked up after sorting, because the new item can end up anywhere in
            // the list.
            return InnerList.IndexOf(item);
        }

        private void SortedAdd(MultilineListBoxItem[] items)
        {
            for (int i = 0; i < items.Length; i++)
                if (ownerList != null)
                    items[i].ParentListBox = ownerList;

            // Sized for the old items plus the new ones; the AddRange below places the new items
            // at the end so that CopyTo fills every slot.
            MultilineListBoxItem[] arr = new MultilineListBoxItem[InnerList.Count + items.Length];

            InnerList.AddRange(items);
            InnerList.CopyTo(arr, 0);
            InnerList.Clear();

            Array.Sort(arr);
            InnerList.AddRange(arr);
        }

        /// <summary>
        /// Re-sorts the current items in place without raising Changed.
        /// </summary>
        internal void SortItems()
        {
            MultilineListBoxItem[] arr = new MultilineListBoxItem[InnerList.Count];
            InnerList.CopyTo(arr, 0);
            InnerList.Clear();
            Array.Sort(arr);
            InnerList.AddRange(arr);
        }


        private void RaiseChanged()
        {
            if ((Changed != null) && (raiseChanged == true))
                Changed(this, EventArgs.Empty);
        }

        #region Events

        internal event ItemRemovedEventHandler ItemRemoved;
        public event EventHandler Changed;

        #endregion
    }

    #endregion
}
