/*
 * Holds the subitems of one MultilineListBoxItem. Each added subitem is given that parent item,
 * and additions and removals are announced through the Changed event. The typed methods do the
 * work, and the IList members cast their object argument and forward to them.
 */
#region

using System;
using System.Collections;
using System.ComponentModel;
using SharpLibrary.WinControls;

#endregion

namespace SharpLibrary.Collections
{
    #region MultilineListBoxSubItemCollection

    [TypeConverter(typeof (MultilineListBoxSubItemCollectionConverter))]
    public class MultilineListBoxSubItemCollection : CollectionBaseEx, IList
    {
        #region Constructors

        public MultilineListBoxSubItemCollection(MultilineListBoxItem parentItem)
        {
            // Add assigns this parent to every subitem it stores.
            this.parentItem = parentItem;
        }

        #endregion

        /// <summary>
        /// Unlike Add and Remove, this does not raise Changed.
        /// </summary>
        public void Clear()
        {
            base.Clear();
        }

        public int Add(MultilineListBoxSubItem subItem)
        {
            if (subItem == null) return -1;
            // A duplicate is not stored twice; its current index is returned and no event fires.
            if (Contains(subItem)) return IndexOf(subItem);
            int index = InnerList.Add(subItem);
            // The parent is set after the subitem is in the list and before listeners hear of the
            // change.
            subItem.ParentItem = parentItem;
            RaiseChanged();
            return index;
        }

        public void AddRange(MultilineListBoxSubItem[] subItems)
        {
            // Each subitem goes through Add, so nulls and duplicates are skipped and Changed fires
            // once for each subitem added.
            for (int i = 0; i < subItems.Length; i++)
                Add(subItems[i]);
        }


        public bool Contains(MultilineListBoxSubItem subItem)
        {
            return InnerList.Contains(subItem);
        }

        public int IndexOf(MultilineListBoxSubItem subItem)
        {
            return InnerList.IndexOf(subItem);
        }

        public void Remove(MultilineListBoxSubItem subItem)
        {
            if (InnerList.Contains(subItem) == true)
                InnerList.Remove(subItem);
            // Changed fires even when the subitem was not in the list.
            RaiseChanged();
        }

        public MultilineListBoxSubItem this[int index]
        {
            get { return (MultilineListBoxSubItem) InnerList[index]; }
        }


        #region IList Members

        int IList.Add(object value)
        {
            return Add((MultilineListBoxSubItem) value);
        }

        bool IList.Contains(object value)
        {
            return Contains((MultilineListBoxSubItem) value);
        }

        int IList.IndexOf(object value)
        {
            return IndexOf((MultilineListBoxSubItem) value);
        }

        void IList.Remove(object value)
        {
            Remove((MultilineListBoxSubItem) value);
        }

        #endregion

        private void RaiseChanged()
        {
            // Listeners get a null EventArgs, not EventArgs.Empty.
            if (Changed != null)
                Changed(this, null);
        }

        #region Private Members

        private MultilineListBoxItem parentItem;

        #endregion

        #region Events

        public event EventHandler Changed;

        #endregion
    }

    #endregion
}
