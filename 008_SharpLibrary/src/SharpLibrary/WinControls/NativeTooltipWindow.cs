/*
 * Passes every message this native window receives to the ToolTipEx given at construction, so that
 * tooltip's WndProc does the handling.
 */
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    internal class NativeTooltipWindow : NativeWindow
    {
        private ToolTipEx parentTooltip;

        public NativeTooltipWindow(ToolTipEx tooltip)
        {
            this.parentTooltip = tooltip;
        }


        protected override void WndProc(ref Message m)
        {
            // With no tooltip the message is dropped, because base.WndProc is never called here.
            if (this.parentTooltip != null)
            {
                this.parentTooltip.WndProc(ref m);
            }
        }

    }
}
