/*
 * Designer for a CollapsiblePanel that only allows placing it inside a CollapsibleBar, selects the
 * panel on a left click and offers no move or resize handles. Unlike the combo designers, it
 * passes every message on to the base designer after handling the click.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
    internal class CollapsiblePanelDesigner : ScrollableControlDesigner
    {
        private ISelectionService selectionService;
        private IComponentChangeService componentChangedService;
        private CollapsiblePanel panel;

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            if (Control is CollapsiblePanel)
            {
                componentChangedService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));
                panel = Control as CollapsiblePanel;
            }
        }

        /// <summary>
        /// A null designer, or one whose component is any other type, refuses the panel, so it
        /// cannot be dropped directly onto a form or another container.
        /// </summary>
        public override bool CanBeParentedTo(IDesigner parentDesigner)
        {
            // Compares the parent designer's component with the control type CollapsibleBar.
            return parentDesigner != null && parentDesigner.Component is CollapsibleBar;
        }

        protected override void WndProc(ref Message m)
        {
            if (panel != null)
            {
                // Selection is set before the base handler runs, so the click still goes through
                // normal designer processing.
                switch (m.Msg)
                {
                    case (int)WM.LBUTTONDOWN:
                        if (selectionService != null)
                            selectionService.SetSelectedComponents(
                                new Object[] { panel }
                            );
                        break;
                }
            }
            base.WndProc(ref m);
        }

        public override SelectionRules SelectionRules
        {
            get
            {
                // With no Moveable or sizing flag, the panel cannot be dragged or resized on the
                // surface.
                return SelectionRules.Visible | SelectionRules.Locked;
            }
        }
    }
}
