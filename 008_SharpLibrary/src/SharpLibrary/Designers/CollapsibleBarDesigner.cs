/*
 * Parent designer for a CollapsibleBar that lets its panels be edited as children on the design
 * surface. Initialize caches the host, selection and component-change services and subscribes to
 * ComponentAdding. Every CollapsiblePanel added to the host from then on gets a SizeChanged
 * handler that reports its new Size unless the bar has DoingAnimation set. The bar's Panels are
 * returned as associated components, so designer operations on the bar carry them along. Messages
 * for the bar's own window or for its vertical scroll bar go to that control instead of the base
 * designer, and a left click selects whichever was hit.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
    internal class CollapsibleBarDesigner : ParentControlDesigner
    {
        private IDesignerHost hostService;
        private ISelectionService selectionService;
        private IComponentChangeService componentService;
        private CollapsibleBar collapsibleBar;

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            if (Control is CollapsibleBar)
            {
                hostService = (IDesignerHost)GetService(typeof(IDesignerHost));
                componentService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));
                collapsibleBar = Control as CollapsibleBar;
                // ComponentAdding fires for components added anywhere in the host, not only inside
                // this bar, so the handler filters by type.
                componentService.ComponentAdding += new ComponentEventHandler(OnCompAdding);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && componentService != null)
            {
                componentService.ComponentAdding -= new ComponentEventHandler(OnCompAdding);
            }
            base.Dispose(disposing);
        }

        public override System.Collections.ICollection AssociatedComponents
        {
            get
            {
                // Panels are reported only when the designed control is a CollapsibleBar;
                // otherwise the base designer's set is used.
                if (Control is CollapsibleBar)
                    return collapsibleBar.Panels;
                else
                    return base.AssociatedComponents;
            }
        }

        protected override void WndProc(ref System.Windows.Forms.Message m)
        {
            if (collapsibleBar != null && m.HWnd == collapsibleBar.Handle)
            {
                // Messages for the bar's window skip base.WndProc entirely and go only to the
                // control.
                collapsibleBar.PassMsg(ref m);
                switch (m.Msg)
                {
                    case (int)WM.LBUTTONDOWN:
                        if (selectionService != null)
                            selectionService.SetSelectedComponents(
                                new Object[] { collapsibleBar }
                            );
                        break;
                }
            }
            else
                if (collapsibleBar != null && collapsibleBar.VerticalScrollBar != null && m.HWnd == collapsibleBar.VerticalScrollBar.Handle)
                {
                    collapsibleBar.VerticalScrollBar.PassMsg(ref m);
                    switch (m.Msg)
                    {
                        case (int)WM.LBUTTONDOWN:
                            if (selectionService != null)
                                selectionService.SetSelectedComponents(
                                    new Object[] { collapsibleBar.VerticalScrollBar }
                                );
                            break;
                    }
                }
                else
                    base.WndProc(ref m);
        }

        public void OnCompAdding(object sender, ComponentEventArgs e)
        {
            if (e.Component is CollapsiblePanel)
            {
                CollapsiblePanel panel = e.Component as CollapsiblePanel;
                panel.SizeChanged +=
                    new EventHandler(OnPanelSizeChanged);
            }
        }

        private void OnPanelSizeChanged(object sender, EventArgs e)
        {
            // Size changes made while DoingAnimation is set are not reported to the change
            // service.
            if (!collapsibleBar.DoingAnimation)
            {
                CollapsiblePanel panel = (CollapsiblePanel)sender;
                PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(panel);
                PropertyDescriptor propertyDescriptor = properties.Find("Size", false);
                // The panel's new Size is reported with 0 as the old value, so the designer
                // records the resize.
                componentService.OnComponentChanged(panel, propertyDescriptor, (int)0, panel.Size);
            }
        }        
    }
}
