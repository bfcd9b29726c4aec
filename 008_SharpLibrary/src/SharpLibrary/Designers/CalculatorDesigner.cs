/*
 * Designer for the calculator control that leaves initialization to the base designer and shows
 * the control, allows moving and sets the Locked flag.
 */
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
    internal class CalculatorDesigner : ControlDesigner
    {
        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
        }

        public override SelectionRules SelectionRules
        {
            get
            {
                // No sizing flag is included, so the designer offers no resize handles.
                return SelectionRules.Moveable | SelectionRules.Visible | SelectionRules.Locked;
            }
        }
    }
}
