using System;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    /// <summary>
    /// Summary description for DropDownTabControl.
    /// </summary>
    class ColorPickerDropDownTabControl : TabControl
    {
        // Called by the ScaleControl method, which is not used by this class.  We don't want to allow scaling for this
        // class, for a number of reasons, mostly due to usability of the controls.  The forms it creates to show the
        // dropdown could get way to large to fit on a users screen, which would make it unusable after a certain scale
        // size.
        [Obsolete]
        protected override void ScaleCore(float dx, float dy) { }

		/// <summary>
		/// Scaling is blocked by the empty ScaleCore override above, so this constructor adds
		/// nothing and the control keeps its designed size under any form scale factor.
		/// </summary>
		public ColorPickerDropDownTabControl()
		{
		}
	}

}
