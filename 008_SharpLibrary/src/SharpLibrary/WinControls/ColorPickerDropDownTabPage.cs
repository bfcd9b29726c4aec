using System;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    /// <summary>
    /// Summary description for DropDownTabPage.
    /// </summary>
    class ColorPickerDropDownTabPage : TabPage
    {
        // Called by the ScaleControl method, which is not used by this class.  We don't want to allow scaling for this
        // class, for a number of reasons, mostly due to usability of the controls.  The forms it creates to show the
        // dropdown could get way to large to fit on a users screen, which would make it unusable after a certain scale
        // size.
        [Obsolete]
        protected override void ScaleCore(float dx, float dy) { }

        // Called to recalculate the size if a bordered tab is shown.  Not used in this class at present.
        protected override void OnSizeChanged(EventArgs e)
        {
          // Only forwards to the base class, so SizeChanged still fires for subscribers; dropping
          // this call would silence it, since the ScaleCore override above already keeps scaling
          // from resizing the page.
          base.OnSizeChanged(e);
        }
    }
}
