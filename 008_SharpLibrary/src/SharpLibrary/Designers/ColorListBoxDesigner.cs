/*
 * Designer for a ColorListBox that, once Initialize has found the control and a selection service,
 * forwards every message to the control instead of the base designer and selects the control on a
 * left click. For any other control, or without a selection service, all messages go to the base
 * designer.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
    internal class ColorListBoxDesigner : ControlDesigner
    {
        private ISelectionService selectionService;
        private IComponentChangeService componentChangedService;
        private ColorListBox colorListBox;

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            if (Control is ColorListBox)
            {
                componentChangedService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));
                colorListBox = Control as ColorListBox;
            }
        }

        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
        }

        protected override void WndProc(ref Message m)
        {
            if (colorListBox != null && selectionService != null)
            {
                // Messages are not checked against the control's handle here, so everything
                // reaching this designer goes to the list box and base.WndProc is not called.
                colorListBox.PassMsg(ref m);
                switch (m.Msg)
                {
                    case (int)WM.LBUTTONDOWN:
                        selectionService.SetSelectedComponents(new Object[] { colorListBox });
                        break;
                }
            }
            else
                base.WndProc(ref m);
        }
    }
}
