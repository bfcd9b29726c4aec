using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    #region NumericTextBox Supporting Declarations

    /// <summary>
    /// Defines the NumericTextBox control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum NumericTextBoxProperty
    {
        /// <summary>
        /// Minimum Property that fires the PropertyChange event when it is changed
        /// </summary>
        Minimum,

        /// <summary>
        /// Maximum Property that fires the PropertyChange event when it is changed
        /// </summary>
        Maximum,

        /// <summary>
        /// UseRange Property that fires the PropertyChange event when it is changed
        /// </summary>
        UseRange,
    }

    /// <summary>
    /// NumericTextBox Delegate for PropertyChange event
    /// </summary>
    public delegate void NumericTextBoxPropertyChangeEventHandler(NumericTextBox ntb, NumericTextBoxProperty prop);

    /// <summary>
    /// Defines the actions performed on the text when the control loses focus
    /// </summary>
    [Flags]
    [Editor(typeof(SharpLibrary.Designers.FlagsEditor), typeof(UITypeEditor))]
    public enum LostFocusActions
    {
        /// <summary>
        /// None must stay 0 so that a cleared value combines with no actions, and so HasFlag-style
        /// checks against None behave as expected.
        /// </summary>
        None = 0,

        /// <summary>
        /// The values are distinct powers of two, so they combine with bitwise OR. For example, 1 |
        /// 2 = 3 pads zeros both before and after the decimal.
        /// </summary>
        ZerosPaddingBeforeDecimal = 1,

        ZerosPaddingAfterDecimal = 2,

        /// <summary>
        /// NoZerosPaddingIfEmpty (4) only changes something when combined with one of the padding
        /// flags: 1 | 4 = 5 pads before the decimal except when the text is empty.
        /// </summary>
        NoZerosPaddingIfEmpty = 4,

        /// <summary>
        /// RemoveExtraLeadingZeros is 8. The next flag must be 16, not 9, or it would overlap
        /// existing bits.
        /// </summary>
        RemoveExtraLeadingZeros = 8,
    }

    #endregion //NumericTextBox Supporting Declarations
    #region NumericTextBox Class
    /// <summary>
    /// A TextBoxNumericBase with the base's own rules and no range of its own. Its property enum
    /// and delegate name it; no file uses more of it.
    /// </summary>
    [ToolboxItem(true)]
    public class NumericTextBox : TextBoxNumericBase
    {
    }
    #endregion //NumericTextBox Class
}
