/*
 * Supplies design-time behavior for a ButtonComboBox. Initialize caches the designer host,
 * selection and component-change services and subscribes to ComponentRemoving, and Dispose later
 * unsubscribes. On a form surface each message for the control's window goes through the base
 * designer first and is then forwarded to the control through PassMsg, and a left click selects
 * the control. When the combo box is removed, the host destroys its Buttons along with it.
 * Placement is limited to moving and horizontal resizing.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
    internal class ButtonComboBoxDesigner : ControlDesigner
    {
        private IDesignerHost hostService;
        private ISelectionService selectionService;
        /// <summary>
        /// Stays null when the designed control is not a ButtonComboBox; Dispose and
        /// OnSetComponentDefaults test it to know whether Initialize wired anything up.
        /// </summary>
        private ButtonComboBox buttonComboBox;
        private IComponentChangeService componentChangeService;

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            // Services and the event subscription are taken only for a ButtonComboBox, so for any
            // other control every field stays null.
            if (Control is ButtonComboBox)
            {
                hostService = (IDesignerHost)GetService(typeof(IDesignerHost));
                componentChangeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                componentChangeService.ComponentRemoving += new ComponentEventHandler(OnComponentRemoving);
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));
                buttonComboBox = Control as ButtonComboBox;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && buttonComboBox != null)
            {
                // A new delegate over the same target and method compares equal, so this removes
                // the handler added in Initialize.
                componentChangeService.ComponentRemoving -= new ComponentEventHandler(OnComponentRemoving);
            }
            base.Dispose(disposing);
        }

        [Obsolete]
        public override void OnSetComponentDefaults()
        {
            base.OnSetComponentDefaults();
            if (buttonComboBox != null)
            {
                // A freshly dropped control shows its generated name as its text, e.g. a control
                // named buttonComboBox1 displays buttonComboBox1.
                buttonComboBox.Text = buttonComboBox.Name;
            }
        }

        protected override void WndProc(ref Message m)
        {
            // Inside a ToolBarEx the base designer alone handles every message, with no forwarding
            // to the control and no selection change.
            if (buttonComboBox.Parent is SharpLibrary.CommandBars.ToolBarEx)
            {
                base.WndProc(ref m);
                return;
            }
            if (buttonComboBox != null && m.HWnd == buttonComboBox.Handle && selectionService != null)
            {
                base.WndProc(ref m);
                // Left-button-down and set-cursor are kept from the control, so a click selects it
                // and the designer keeps the cursor; all other messages also reach the control's
                // own handler.
                if (m.Msg != (int)WM.LBUTTONDOWN && m.Msg != (int)WM.SETCURSOR)
                    buttonComboBox.PassMsg(ref m);
                switch (m.Msg)
                {
                    case (int)WM.LBUTTONDOWN:
                        selectionService.SetSelectedComponents(new Object[] { buttonComboBox });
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
                // No top or bottom grab handles are offered, so the height cannot be dragged on
                // the surface.
                return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
            }
        }

        public void OnComponentRemoving(object sender, ComponentEventArgs e)
        {
            ButtonComboBox bt = (e.Component as ButtonComboBox);
            try
            {
                if (bt != null)
                {
                    // Each child button is its own designer component; destroying it through the
                    // host takes it out of the container before the list is cleared.
                    foreach (ButtonEx btDrawEx in bt.Buttons)
                    {
                        hostService.DestroyComponent(btDrawEx);
                    }
                    bt.Buttons.Clear();
                }
            }
            catch
            { }
        }
    }
}
