/*
 * Designer for a ColorComboBox that reports selection changes to the component-change service and
 * routes window messages like the other combo designers. Initialize caches the services and hooks
 * SelectedIndexChanged, and Dispose unhooks it. On a form surface each message runs through the
 * base designer first and is then forwarded to the control through PassMsg, except
 * left-button-down and set-cursor. A left click makes the combo box the selected component. Inside
 * a ToolBarEx the base designer alone handles messages.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
    internal class ColorComboBoxDesigner : ControlDesigner
    {
        private ISelectionService selectionService;
        private ColorComboBox combo;
        private IComponentChangeService componentChangeService;

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            if (Control is ColorComboBox)
            {
                componentChangeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));
                combo = Control as ColorComboBox;
                // The handler reports each SelectedIndex change to the change service; Dispose
                // removes it with an equal delegate.
                combo.SelectedIndexChanged += new EventHandler(SelectedIndexChanged);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && combo != null)
            {
                combo.SelectedIndexChanged -= new EventHandler(SelectedIndexChanged);
            }
            base.Dispose(disposing);
        }

        protected override void WndProc(ref Message m)
        {
            if (combo.Parent is SharpLibrary.CommandBars.ToolBarEx)
            {
                base.WndProc(ref m);
                return;
            }
            if (combo != null && m.HWnd == combo.Handle && selectionService != null)
            {
                base.WndProc(ref m);
                // Left-button-down and set-cursor stay with the designer so a click selects the
                // control; all other messages also reach the control.
                if (m.Msg != (int)WM.LBUTTONDOWN && m.Msg != (int)WM.SETCURSOR)
                    combo.PassMsg(ref m);
                switch (m.Msg)
                {
                    case (int)WM.LBUTTONDOWN:
                        selectionService.SetSelectedComponents(new Object[] { combo });
                        break;
                }
            }
            else
                base.WndProc(ref m);
        }

        public override SelectionRules SelectionRules
        {
            get
            {
                // Only left and right resize handles are offered, so the height cannot be dragged.
                return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
            }
        }

        private void SelectedIndexChanged(object sender, EventArgs e)
        {
            PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(combo);
            PropertyDescriptor propertyDescriptor = properties.Find("SelectedIndex", false);
            // The current SelectedIndex is sent as the new value with 0 as the old one, e.g.
            // choosing the third entry reports 2.
            componentChangeService.OnComponentChanged(combo, propertyDescriptor, (int)0, combo.SelectedIndex);
        }
    }
}
