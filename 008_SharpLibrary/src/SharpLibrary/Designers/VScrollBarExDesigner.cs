/*
 * Supplies design-time behaviour for VScrollBarEx that lets the scroll bar receive mouse input
 * while keeping it selectable. Initialize caches the host, component-change and selection services
 * and a typed reference to the control. WndProc first lets the base designer process each message
 * for the scroll bar's window. It then forwards most of those messages to the control through
 * PassMsg, and on left-button release makes the scroll bar the selected component. SelectionRules
 * allows moving and horizontal resizing only.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;

namespace SharpLibrary.Designers
{
    internal class VScrollBarExDesigner : ControlDesigner
    {
        /// <summary>
        /// Win32 message ids that WndProc compares with Message.Msg.
        /// </summary>
        private const int WM_SETCURSOR = 0x0020;
        private const int WM_LBUTTONDOWN = 0x0201;
        private const int WM_LBUTTONUP = 0x0202;

        private IDesignerHost hostService;
        private ISelectionService selectionService;
        private IComponentChangeService componentService;
        private WinControls.VScrollBarEx scrollBar;

        #region ControlDesigner Overrides

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);

            if (this.Control is WinControls.VScrollBarEx)
            {
                this.hostService = (IDesignerHost)this.GetService(typeof(IDesignerHost));
                this.componentService = (IComponentChangeService)this.GetService(typeof(IComponentChangeService));
                this.selectionService = (ISelectionService)this.GetService(typeof(ISelectionService));

                this.scrollBar = this.Control as WinControls.VScrollBarEx;
            }
        }

        protected override void WndProc(ref System.Windows.Forms.Message m)
        {
            // Special handling applies only to messages for the scroll bar's own window, and only
            // when a selection service was found; every other message goes straight to the base
            // designer.
            if (this.scrollBar != null && m.HWnd == this.scrollBar.Handle)
            {
                if (this.selectionService != null)
                {
                    base.WndProc(ref m);
                    switch (m.Msg)
                    {
                        // Button-down and set-cursor messages are not forwarded to the control, so
                        // they receive only the base designer's handling.
                        case WM_LBUTTONDOWN:
                        case WM_SETCURSOR:
                            break;
                        default:
                            this.scrollBar.PassMsg(ref m);
                            break;
                    }

                    switch (m.Msg)
                    {
                        case WM_LBUTTONUP:
                            object obj = this.selectionService.PrimarySelection;
                            // Selection is changed only when the scroll bar is not already the
                            // primary selection.
                            if (obj != this.scrollBar)
                            {
                                this.selectionService.SetSelectedComponents(new object[] { this.scrollBar });
                            }
                            break;
                    }
                    // Returning here keeps the final base call from processing the same message a
                    // second time.
                    return;
                }
            }
            base.WndProc(ref m);
        }

        public override SelectionRules SelectionRules
        {
            get
            {
                return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.LeftSizeable | SelectionRules.RightSizeable;
            }
        }

        #endregion





    }
}
