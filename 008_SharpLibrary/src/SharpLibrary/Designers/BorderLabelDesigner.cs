/*
 * Design-time support for BorderLabel: it adds two verbs that change BorderWidth by one, hides the
 * BorderStyle and FlatStyle properties, and routes mouse messages to the control. Initialize
 * stores the selection service and a typed reference to the label, which WndProc and the verb
 * handlers then use. While both are set, WndProc hands every message except a left double-click to
 * the label's PassMsg instead of base handling. It also selects the label on left-button-down.
 * Each verb sets the property through its PropertyDescriptor inside a designer transaction.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;

using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;

namespace SharpLibrary.Designers
{
    internal class BorderLabelDesigner : ControlDesigner
    {
        private DesignerVerbCollection verbs;
        private ISelectionService selectionService;
        private BorderLabel borderLabel;
        private IComponentChangeService componentChangeService = null;

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);

            // If the component is not a BorderLabel, borderLabel stays null and WndProc gives
            // every message to base handling.
            if (Control is BorderLabel)
            {
                componentChangeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));

                borderLabel = Control as BorderLabel;
            }
        }

        public override DesignerVerbCollection Verbs
        {
            get
            {
                // The collection is built on first access and then reused, so the two verbs are
                // created only once per designer.
                if (verbs == null)
                {
                    verbs = new DesignerVerbCollection();

                    verbs.Add(new DesignerVerb("Increase BorderWidth",
                        new EventHandler(OnIncreaseBorderWidth)));

                    verbs.Add(new DesignerVerb("Decrease BorderWidth",
                        new EventHandler(OnDecreaseBorderWidth)));
                }

                return verbs;
            }
        }

        protected override void PreFilterProperties(System.Collections.IDictionary properties)
        {
            base.PreFilterProperties(properties);

            // Removing these entries hides both properties from the property grid for this
            // control.
            properties.Remove("BorderStyle");
            properties.Remove("FlatStyle");
        }

        protected override void WndProc(ref Message m)
        {
            // Double-clicks skip PassMsg and reach base handling, as does every message when the
            // label or the selection service is missing.
            if (borderLabel != null && selectionService != null && m.Msg != 0x0203) //0x201 = WM_LBUTTONDOWN 0x203=WM_LBUTTONDBLCLK
            {
                borderLabel.PassMsg(ref m);

                switch (m.Msg)
                {
                    case 0x0201:                    
                        // Left-button-down replaces the current selection with this label alone.
                        selectionService.SetSelectedComponents(new object[] { borderLabel });
                        break;
                }
            }else
                base.WndProc(ref m);
        }

        private void OnIncreaseBorderWidth(object sender, EventArgs e)
        {
            IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));

            if (host != null)
            {

                DesignerTransaction transaction = null;

                try
                {
                    transaction = host.CreateTransaction(borderLabel.Name + " increase border width");

                    // The new value is set through the PropertyDescriptor, so the designer sees
                    // the change inside the transaction. The finally block commits even if
                    // SetValue throws. Example: a BorderWidth of 2 becomes 3.
                    PropertyDescriptor prop =
                        TypeDescriptor.GetProperties(borderLabel)["BorderWidth"];

                    prop.SetValue(borderLabel, borderLabel.BorderWidth + 1);

                }
                finally
                {
                    if (transaction != null)
                        transaction.Commit();
                }
            }
        }

        private void OnDecreaseBorderWidth(object sender, EventArgs e)
        {
            IDesignerHost host = (IDesignerHost)GetService(typeof(IDesignerHost));

            if (host != null)
            {

                DesignerTransaction transaction = null;

                try
                {
                    transaction = host.CreateTransaction(borderLabel.Name + " decrease border width");

                    PropertyDescriptor prop =
                        TypeDescriptor.GetProperties(borderLabel)["BorderWidth"];

                    // The value is not clamped here: a BorderWidth of 1 becomes 0, and a
                    // BorderWidth of 0 is passed on as -1.
                    prop.SetValue(borderLabel, borderLabel.BorderWidth - 1);

                }
                finally
                {
                    if (transaction != null)
                        transaction.Commit();
                }
            }
        }

    }
}
