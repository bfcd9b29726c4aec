/*
 * Keeps the design-time children of an OfficeListBox in step with the list box itself. Initialize
 * caches the designer services and subscribes to component add and remove events, and Dispose
 * unsubscribes them. When a sub-item is removed, it is dropped from the item that holds it. When
 * an item is removed, its sub-items are destroyed. When a list box is about to be removed, all of
 * its items and their sub-items are destroyed. While components are being destroyed, the removal
 * handlers are detached so the events raised by that destruction do not re-enter them, and they
 * are reattached in a finally block.
 */
using System;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;
using System.Collections;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
    class OfficeListBoxDesigner : ControlDesigner
    {
        private IDesignerHost hostService = null;
        private ISelectionService selectionService = null;
        private IComponentChangeService componentService = null;
        private OfficeListBox officeListBox = null;
        /// <summary>
        /// Returning the item collection makes the designer treat the items as belonging to the
        /// list box, so operations on the list box also carry its items.
        /// </summary>
        public override ICollection AssociatedComponents
        {
            get
            {
                return officeListBox.OfficeListBoxItems;
            }
        }

        /// <summary>
        /// The services and event subscriptions are set up only when the designed control is an
        /// OfficeListBox; otherwise every field stays null.
        /// </summary>
        public override void Initialize(System.ComponentModel.IComponent component)
        {
            base.Initialize(component);

            if (Control is OfficeListBox)
            {
                officeListBox = Control as OfficeListBox;
                hostService = (IDesignerHost)GetService(typeof(IDesignerHost));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));
                componentService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                componentService.ComponentAdding += new ComponentEventHandler(OnCompAdded);
                componentService.ComponentRemoved += new ComponentEventHandler(OnCompRemoved);
                componentService.ComponentRemoving += new ComponentEventHandler(OnCompRemoving);
            }
        }

        /// <summary>
        /// A new delegate for the same method on this instance is equal to the one that was added,
        /// so each -= removes the matching subscription.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (componentService != null)
                {
                    componentService.ComponentAdding -= new ComponentEventHandler(OnCompAdded);
                    componentService.ComponentRemoved -= new ComponentEventHandler(OnCompRemoved);
                    componentService.ComponentRemoving -= new ComponentEventHandler(OnCompRemoving);
                }
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// This is wired to ComponentAdding, so it runs before the item is actually added and only
        /// repaints the list box.
        /// </summary>
        public void OnCompAdded(object sender, ComponentEventArgs e)
        {
            var item = e.Component as OfficeListBoxItem;
            if (item != null && officeListBox != null)
            {
                officeListBox.Invalidate();
            }
        }

        /// <summary>
        /// A sub-item is handled first and returns early, so the item branch only sees components
        /// that are not sub-items.
        /// </summary>
        public void OnCompRemoved(object sender, ComponentEventArgs e)
        {
            var subItem = e.Component as OfficeListBoxSubItem;
            if (officeListBox == null)
            {
                return;
            }
            if (subItem != null)
            {
                RemoveSubItemFromList(subItem, officeListBox);
                officeListBox.Invalidate();
                return;
            }
            var item = e.Component as OfficeListBoxItem;
            if (item != null)
            {
                // With the handlers detached, destroying each sub-item does not call
                // OnCompRemoved, which would otherwise edit item.SubItems while RemoveSubItems is
                // still enumerating it.
                try
                {
                    componentService.ComponentRemoved -= new ComponentEventHandler(OnCompRemoved);
                    componentService.ComponentRemoving -= new ComponentEventHandler(OnCompRemoving);
                    RemoveSubItems(item);
                }
                catch (Exception) { }
                finally
                {
                    componentService.ComponentRemoved += new ComponentEventHandler(OnCompRemoved);
                    componentService.ComponentRemoving += new ComponentEventHandler(OnCompRemoving);
                }
            }
        }

        /// <summary>
        /// This reacts to any OfficeListBox being removed, not only the one this designer is
        /// attached to, and clears out its items before the list box itself goes.
        /// </summary>
        public void OnCompRemoving(object sender, ComponentEventArgs e)
        {
            var listBox = e.Component as OfficeListBox;

            if (listBox != null)
            {
                // Both handlers are detached so that destroying items and sub-items here does not
                // trigger OnCompRemoved or re-enter this handler for each child.
                try
                {
                    componentService.ComponentRemoving -= new ComponentEventHandler(OnCompRemoving);
                    componentService.ComponentRemoved -= new ComponentEventHandler(OnCompRemoved);
                    foreach (OfficeListBoxItem item in listBox.OfficeListBoxItems)
                    {
                        RemoveSubItems(item);
                        hostService.DestroyComponent(item);
                    }
                    listBox.OfficeListBoxItems.Clear();
                }
                catch (Exception) { }
                finally
                {
                    componentService.ComponentRemoving += new ComponentEventHandler(OnCompRemoving);
                    componentService.ComponentRemoved += new ComponentEventHandler(OnCompRemoved);
                }
            }
        }

        /// <summary>
        /// Only the first item that contains the sub-item is changed. Breaking right after Remove
        /// also stops the enumeration before the modified collection is read again.
        /// </summary>
        private void RemoveSubItemFromList(OfficeListBoxSubItem subItem, OfficeListBox listBox)
        {
            foreach (OfficeListBoxItem item in listBox.OfficeListBoxItems)
            {
                if (item.SubItems.Contains(subItem))
                {
                    item.SubItems.Remove(subItem);
                    listBox.Invalidate();
                    break;
                }
            }
        }

        /// <summary>
        /// Callers must detach OnCompRemoved first, because destroying a sub-item while its handler
        /// is attached would remove it from the SubItems list being enumerated here.
        /// </summary>
        private void RemoveSubItems(OfficeListBoxItem item)
        {
            foreach (OfficeListBoxSubItem subItem in item.SubItems)
            {
                hostService.DestroyComponent(subItem);
            }
            item.SubItems.Clear();
        }
    }
}
