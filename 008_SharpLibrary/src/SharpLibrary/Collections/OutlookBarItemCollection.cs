/*
 * Keeps the items of one OutlookBarBand on top of the framework's CollectionBase. Each item added
 * through Add gets that band as its parent, and Changed is raised when items are added, inserted
 * or removed.
 */
#region

using System;
using System.Collections;
using System.ComponentModel;
using SharpLibrary.WinControls;

#endregion

namespace SharpLibrary.Collections
{
    #region OutlookBarItemStrongCollection

    [TypeConverter(typeof (OutlookBarItemCollectionConverter))]
    public class OutlookBarItemCollection : CollectionBase
    {
        public OutlookBarItemCollection(OutlookBarBand parentBand)
        {
            this.parentBand = parentBand;
        }

        #region List Operations

        public int Add(OutlookBarItem item)
        {
            // A duplicate returns -1 and is not added again.
            if (Contains(item) == true)
                return -1;

            int index = InnerList.Add(item);
            item.ParentBand = parentBand;
            RaiseChanged();
            return index;
        }

        public void AddRange(OutlookBarItem[] items)
        {
            for (int i = 0; i < items.Length; i++)
                Add(items[i]);
        }

        public bool Contains(OutlookBarItem item)
        {
            return InnerList.Contains(item);
        }

        public int IndexOf(OutlookBarItem item)
        {
            return InnerList.IndexOf(item);
        }

        public void Remove(OutlookBarItem item)
        {
            // If the item is absent, nothing changes and no event fires.
            if (InnerList.Contains(item))
            {
                InnerList.Remove(item);
                RaiseChanged();
            }
        }

        public void Insert(int index, OutlookBarItem item)
        {
            InnerList.Insert(index, item);
            RaiseChanged();
        }

        public OutlookBarItem this[int index]
        {
            get { return (OutlookBarItem) InnerList[index]; }
            // Replaces the item in place without raising Changed.
            set { InnerList[index] = value; }
        }

        #endregion

        #region Private Members

        private void RaiseChanged()
        {
            // Listeners get a null EventArgs.
            if (Changed != null)
                Changed(this, null);
        }

        #endregion

        #region Events

        public event EventHandler Changed;

        #endregion

        #region Private Members

        /// <summary>
        /// The band passed to the constructor; Add assigns it to each item it stores.
        /// </summary>
        private OutlookBarBand parentBand;

        #endregion
    }

    #endregion
}
