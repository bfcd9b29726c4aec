/*
 * Design-time support for AdvancedComboBox. Initialize keeps the selection service and a typed
 * reference to the control, and WndProc uses both to route messages for the combo's own window.
 * Those messages first get default designer handling. All but button-down and set-cursor are then
 * passed to the control's PassMsg, and on mouse-up the combo is selected. A combo hosted in a
 * ToolBarEx gets only default handling.
 */
using System;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;

using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;

namespace SharpLibrary.Designers
{
    internal class AdvancedComboBoxDesigner : ControlDesigner
    {
        private ISelectionService selectionService;
        private AdvancedComboBox advComboBox;
        private IComponentChangeService componentChangeService = null;

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);

            // The services and the typed reference are set only for an AdvancedComboBox; otherwise
            // advComboBox stays null and WndProc sends every message to base handling.
            if (Control is AdvancedComboBox)
            {
                componentChangeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));

                advComboBox = Control as AdvancedComboBox;
            }
        }

        /// <summary>
        /// The empty override does not call the base method, so this defaults step does nothing for
        /// the combo.
        /// </summary>
        [Obsolete()]
        public override void OnSetComponentDefaults()
        {
        }

        protected override void WndProc(ref Message m)
        {
            bool containerToolBar = advComboBox != null && advComboBox.Parent is CommandBars.ToolBarEx;
            if (containerToolBar)
            {
                base.WndProc(ref m);
                return;
            }

            if (advComboBox != null && m.HWnd == advComboBox.Handle && selectionService != null)
            {
                base.WndProc(ref m);
                if (m.Msg != 0x201 && m.Msg != 0x000020) //WM_LBUTTONDOWN=0x201 WM_SETCURSOR=0x000020
                    advComboBox.PassMsg(ref m);

                switch (m.Msg)  // WM_LBUTTONUP=0x202
                {
                    case 0x202:
                        object primarySelect = selectionService.PrimarySelection;

                        // If the combo is already primary, a multi-selection that includes it is
                        // kept; otherwise it becomes the only selected component.
                        if (primarySelect != advComboBox)
                            selectionService.SetSelectedComponents(new object[] { advComboBox });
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
                // Neither TopSizeable nor BottomSizeable is included, so only the width can be
                // dragged in the designer.
                return SelectionRules.Moveable //That code to allow component moveable
                | SelectionRules.Visible
                | SelectionRules.LeftSizeable
                | SelectionRules.RightSizeable;         
            }
        }
    }
}
