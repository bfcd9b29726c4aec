/*
 * Supplies design-time behaviour for TimePicker controls. Initialize caches the designer host and
 * a typed reference to the picker when the control is a TimePicker.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;

namespace SharpLibrary.Designers
{
    internal class TimePickerDesigner : ControlDesigner
    {
        private IDesignerHost host;
        private WinControls.TimePicker timePicker;

        #region ControlDesigner Overrides

        public override void Initialize(System.ComponentModel.IComponent component)
        {
            base.Initialize(component);

            if (this.Control is WinControls.TimePicker)
            {
                this.host = this.host = (IDesignerHost)this.GetService(typeof(IDesignerHost));
                this.timePicker = (WinControls.TimePicker)this.Control;
            }

        }


        public override SelectionRules SelectionRules
        {
            get
            {
                // No Sizeable flags are set, so the picker can be moved but shows no resize
                // handles.
                return SelectionRules.Moveable | SelectionRules.Visible;
            }
        }

        #endregion

    }
}
