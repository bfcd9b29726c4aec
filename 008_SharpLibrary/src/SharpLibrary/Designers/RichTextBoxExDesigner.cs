/*
 * Designer for RichTextBoxEx that splits the control's window messages between the designer and
 * the control. Initialize looks up the selection and change services and keeps a reference to the
 * control. WndProc then sends mouse messages 512 to 514 to the designer and hands most other
 * messages to the control through PassMsg.
 */
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Drawing.Design;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;


namespace SharpLibrary.Designers
{
    class RichTextBoxExDesigner : ControlDesigner
    {
        /// <summary>
        /// WndProc splits messages only when both this and textBox are non-null. Otherwise every
        /// message goes to the base designer.
        /// </summary>
        private ISelectionService selectionService; 
        private SharpLibrary.WinControls.RichTextBoxEx textBox;
        private IComponentChangeService componentChangeService;

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);

            if (this.Control is SharpLibrary.WinControls.RichTextBoxEx)
            {
                componentChangeService = (IComponentChangeService)GetService(typeof(IComponentChangeService));
                selectionService = (ISelectionService)GetService(typeof(ISelectionService));
                textBox = this.Control as SharpLibrary.WinControls.RichTextBoxEx;               
            }             
        }

        protected override void WndProc(ref Message m)
        {
            if (textBox != null && m.HWnd == textBox.Handle && selectionService != null)
            {
                // Messages 512, 513 and 514 always reach the base designer first, whatever the
                // later checks decide.
                if ((m.Msg == 513) || (m.Msg == 514) || (m.Msg == 512))
                {
                    base.WndProc(ref m);
                }

                // Of the remaining messages, 7 and 32 reach neither handler in this branch. A 512
                // message also goes to the control unless bit 1 of wParam is set. For example,
                // wParam 1 keeps it with the designer alone, while wParam 0 sends it to both.
                if ((m.Msg != 513) && (m.Msg != 514) && (m.Msg != 7) && (m.Msg != 32))
                {
                    bool buttonPressed = false;
                    int buttonMask = 1;

                    if (m.Msg == 512) // WM_MOUSEMOVE
                    {
                        if ((m.WParam.ToInt32() & buttonMask) != 0)
                        {
                            buttonPressed = true;
                        }
                    }

                    if (!buttonPressed)
                    {
                        textBox.PassMsg(ref m);
                        return;
                    }
                }

            }
            else
            {
                base.WndProc(ref m);
            } 
        }

        public override SelectionRules SelectionRules
        {
            get
            {
                SelectionRules rules;
                // The control can be moved and resized from all four edges.
                rules = SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.TopSizeable | SelectionRules.BottomSizeable | SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
                return rules;
            }
        }  
    }
}
