/*
 * Keeps the designer's change tracking in step with selection and check changes on a
 * CheckComboBox. Initialize caches the selection and component-change services, hooks
 * SelectedIndexChanged and hands the control a reference to this designer, which gives it access
 * to AddCheckedIndex and RemoveCheckedIndex. Each of those paths reads the property through
 * TypeDescriptor and raises OnComponentChanged, so the designer records the new value. Messages
 * are routed as in the other combo designers: base designer first, then the control, with a left
 * click selecting it.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;
using SharpLibrary.Collections;

namespace SharpLibrary.Designers
{
    internal class CheckComboBoxDesigner : ControlDesigner
    {
        private ISelectionService selectionService;
        private CheckComboBox comboBox;
        private IComponentChangeService componentChangeService;

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            if (Control is CheckComboBox)
            {
                componentChangeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));
                comboBox = Control as CheckComboBox;
                comboBox.SelectedIndexChanged += new EventHandler(SelectedIndexChanged);
                // This back-reference is the control's route to the internal AddCheckedIndex and
                // RemoveCheckedIndex methods below.
                comboBox.CheckComboBoxDesigner = this;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && comboBox != null)
            {
                comboBox.SelectedIndexChanged -= new EventHandler(SelectedIndexChanged);
            }
            base.Dispose(disposing);
        }

        protected override void WndProc(ref Message m)
        {
            if (comboBox.Parent is SharpLibrary.CommandBars.ToolBarEx)
            {
                base.WndProc(ref m);
                return;
            }
            if (comboBox != null && m.HWnd == comboBox.Handle && selectionService != null)
            {
                base.WndProc(ref m);
                // Left-button-down and set-cursor stay with the designer so a click selects the
                // control; every other message also reaches the control.
                if (m.Msg != (int)WM.LBUTTONDOWN && m.Msg != (int)WM.SETCURSOR)
                    comboBox.PassMsg(ref m);
                switch (m.Msg)
                {
                    case (int)WM.LBUTTONDOWN:
                        selectionService.SetSelectedComponents(new Object[] { comboBox });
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
                return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
            }
        }

        private void SelectedIndexChanged(object sender, EventArgs e)
        {
            PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(comboBox);
            PropertyDescriptor propertyDescriptor = properties.Find("SelectedIndex", false);
            // The current SelectedIndex is sent as the new value with 0 as the old one, e.g.
            // choosing the fourth entry reports 3.
            componentChangeService.OnComponentChanged(comboBox, propertyDescriptor, (int)0, comboBox.SelectedIndex);
        }

        internal void AddCheckedIndex(int index)
        {
            PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(comboBox);
            PropertyDescriptor propertyDescriptor = properties.Find("CheckedIndices", false);
            // The collection is fetched through the descriptor and changed in place, so this same
            // instance is then reported as the new value.
            ItemCollection value = (ItemCollection)propertyDescriptor.GetValue(comboBox);
            value.Add(index);
            componentChangeService.OnComponentChanged(comboBox, propertyDescriptor, (int)0, value);
        }

        internal void RemoveCheckedIndex(int index)
        {
            PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(comboBox);
            PropertyDescriptor propertyDescriptor = properties.Find("CheckedIndices", false);
            ItemCollection value = (ItemCollection)propertyDescriptor.GetValue(comboBox);
            // Removal is handed to the control, which receives both the collection and the index
            // to drop.
            comboBox.RemoveCheckedIndex(value, index);
            componentChangeService.OnComponentChanged(comboBox, propertyDescriptor, (int)0, value);
        }
    }
}
