/*
 * Design-time support for a single OfficeListBoxItem. Its sub-items are reported as associated
 * components, so the designer treats them as belonging to the item. Initialize caches the designer
 * host, selection and component-change services, but only when the component really is an
 * OfficeListBoxItem.
 */
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Collections;
using SharpLibrary.WinControls;


namespace SharpLibrary.Designers
{
    class OfficeListBoxItemDesigner : ComponentDesigner
    {
        private IDesignerHost hostService = null;
        private ISelectionService selectionService = null;
        private IComponentChangeService componentService = null;
        private OfficeListBoxItem officeListBoxItem = null;
        public override ICollection AssociatedComponents
        {
            get
            {
                // Before Initialize has run with an OfficeListBoxItem the field is null, so the
                // base list is returned rather than sub-items.
                return officeListBoxItem == null ? base.AssociatedComponents : officeListBoxItem.SubItems;
            }
        }

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);

            if (component is OfficeListBoxItem)
            {
                officeListBoxItem = component as OfficeListBoxItem;
                hostService = (IDesignerHost)GetService(typeof(IDesignerHost));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));
                componentService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
            }

        }
    }
}
