/*
 * Holds one control's tooltip text and tracking flag as read-only values that are fixed when the
 * object is built.
 */
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    internal class ToolHelper
    {
        private string tooltip; //tooltip to be shown
        private Control parentControl; //the control which the tooltip gets attached to 
        /// <summary>
        /// Exposed as-is through TrackingToolTip and never changed after construction.
        /// </summary>
        private bool trackingToolTip;

        /// <summary>
        /// Stores the arguments exactly as given, without rejecting a null control or null text.
        /// </summary>
        public ToolHelper(Control parentControl, string tooltip, bool trackingToolTip)
        {
            this.parentControl = parentControl;
            this.tooltip = tooltip;
            this.trackingToolTip = trackingToolTip;
        }
        public Control ParentControl
        {
            get { return parentControl; }
        }
        public bool TrackingToolTip
        {
            get { return trackingToolTip; }
        }
        public string ToolTip
        {
            get { return tooltip; }
        }
    }
}
