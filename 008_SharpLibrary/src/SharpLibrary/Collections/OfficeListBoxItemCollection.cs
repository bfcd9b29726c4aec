/*
 * Keeps the items of an OfficeListBox and mirrors every add, insert and remove into the owner's
 * BaseItems list. The two lists hold the same items at the same positions as long as every change
 * goes through these methods. The owner is set through the internal Owner property rather than a
 * constructor. It must be set before items are added, inserted or removed, because those methods
 * use it without a null check. Each change repaints the owner and raises Changed.
 */
#region

using System;
using System.Collections;
using System.ComponentModel;
using SharpLibrary.WinControls;

#endregion

namespace SharpLibrary.Collections
{
    #region OfficeListBoxItemColletion

    [Serializable]
    [TypeConverter(typeof (OfficeListBoxItemCollectionConverter))]
    public class OfficeListBoxItemCollection : CollectionBaseEx, IList
    {
        #region Class Members

        private OfficeListBox officeListBox;

        public OfficeListBoxItemCollection()
        {
        }

        internal OfficeListBox Owner
        {
            // Write-only; the owning list box is assigned here.
            set { officeListBox = value; }
        }

        #endregion

        #region List Operations

        public int Add(OfficeListBoxItem item)
        {
            // A duplicate gives -1 rather than its existing index, and nothing is stored or
            // raised.
            if (Contains(item) == true)
                return -1;

            int index = InnerList.Add(item);
            item.OwnerList = officeListBox;
            officeListBox.BaseItems.Add(item);
            RaiseChanged();
            return index;
        }

        public void AddRange(OfficeListBoxItem[] items)
        {
            for (int i = 0; i < items.Length; i++)
                Add(items[i]);
        }

        public bool Contains(OfficeListBoxItem item)
        {
            return InnerList.Contains(item);
        }

        public int IndexOf(OfficeListBoxItem item)
        {
            return InnerList.IndexOf(item);
        }

        public void Remove(OfficeListBoxItem item)
        {
            if (InnerList.Contains(item) == true)
            {
                InnerList.Remove(item);
                officeListBox.BaseItems.Remove(item);
                // Repaint and Changed happen only when an item was actually removed.
                RaiseChanged();
            }
        }

        public void Insert(int index, OfficeListBoxItem item)
        {
            // The same index is used in both lists, which keeps them aligned only if they already
            // held the same items in the same order.
            InnerList.Insert(index, item);
            item.OwnerList = officeListBox;
            officeListBox.BaseItems.Insert(index, item);
            RaiseChanged();
        }

        public OfficeListBoxItem this[int index]
        {
            // Instead of throwing, an index of 5 on a four-item collection returns null, as does
            // any negative index.
            get
            {
                // Check is out of bounds index..
                if ((index < 0) || (index >= Count))
                    return null;

                return (OfficeListBoxItem) List[index];
            }
        }

        #endregion

        #region IList Members

        int IList.Add(object value)
        {
            return Add((OfficeListBoxItem) value);
        }

        bool IList.Contains(object value)
        {
            return Contains((OfficeListBoxItem) value);
        }

        int IList.IndexOf(object value)
        {
            return IndexOf((OfficeListBoxItem) value);
        }

        void IList.Remove(object value)
        {
            Remove((OfficeListBoxItem) value);
        }

        #endregion

        #region Private Members

        /// <summary>
        /// Invalidate asks the owner to repaint so the change shows; it is skipped while no owner
        /// is set.
        /// </summary>
        private void RaiseChanged()
        {
            if (officeListBox != null)
                officeListBox.Invalidate();

            if (Changed != null)
                Changed(this, null);
        }

        #endregion

        #region Events

        public event EventHandler Changed;

        #endregion
    }

    #endregion
}
