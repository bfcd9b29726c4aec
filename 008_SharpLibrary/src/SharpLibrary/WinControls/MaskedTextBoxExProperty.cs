using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using SharpLibrary.Native;

using Microsoft.Win32;

#region DateTimePicker.cs

namespace SharpLibrary.WinControls
{
    #region MaskedTextBoxEx Supportig Declarations

    /// <summary>
    /// Defines the MaskedTextBoxEx control properties that raise a PropertyChange event when changed
    /// </summary>
    [Description("Defines the MaskedTextBoxEx control properties that raise a PropertyChange event when changed")]
    public enum MaskedTextBoxExProperty
    {
        /// <summary>
        /// IncludePrompt Property that fires the PropertyChanged event when it is changed
        /// </summary>
        IncludePrompt,

        /// <summary>
        /// IncludeLiterals Property that fires the PropertyChanged event when it is changed
        /// </summary>
        IncludeLiterals,

        /// <summary>
        /// HidePromptOnLeave Property that fires the PropertyChanged event when it is changed
        /// </summary>
        HidePromptOnLeave,

        /// <summary>
        /// PromptChar Property that fires the PropertyChanged event when it is changed
        /// </summary>
        PromptChar,

        /// <summary>
        /// AllowPromptAsInput Property that fires the PropertyChanged event when it is changed
        /// </summary>
        AllowPromptAsInput,

        /// <summary>
        /// AsciiOnly Property that fires the PropertyChanged event when it is changed
        /// </summary>
        AsciiOnly,

        /// <summary>
        /// BeepOnError Property that fires the PropertyChanged event when it is changed
        /// </summary>
        BeepOnError,

        /// <summary>
        /// Culture Property that fires the PropertyChanged event when it is changed
        /// </summary>
        Culture,
    }

    /// <summary>
    /// MaskedTextBoxEx Delegate for PropertyChange event.
    /// </summary>
    public delegate void MaskedTextBoxExPropertyChangedEventHandler(MaskedTextBoxEx maskedTextBox, MaskedTextBoxExProperty textBoxProperty);

    /// <summary>
    /// MaskTokenValidateEventHandler delegate
    /// </summary>
    public delegate bool MaskTokenValidateEventHandler(MaskToken token, char c);

    /// <summary>
    /// MaskTokenFormatEventHandler delegate
    /// </summary>
    public delegate string MaskTokenFormatEventHandler(MaskToken token, char c);

    /// <summary>
    /// MaskInputRejectedEventHandler delegate
    /// </summary>
    public delegate void MaskInputRejectedEventHandler(MaskToken token, int inputPos);

    /// <summary>
    /// Defines the parts of a long date string
    /// </summary>
    internal enum LongDatePart
    {
        /// <summary>
        /// None is the zero value, so an unset LongDatePart means no part has been identified yet.
        /// </summary>
        None,

        /// <summary>
        /// The remaining members name the pieces of a long date string one by one. Their order here
        /// does not fix the order they appear in a formatted string, which depends on the culture.
        /// </summary>
        DayOfWeekName,

        Month,

        Day,

        /// <summary>
        /// Year is the last member. The enum is internal, so new members can be added without
        /// touching the public surface.
        /// </summary>
        Year,
    }

    #endregion //MaskedTextBoxEx Supportig Declarations    

    #region MaskedTextBoxEx Class

    #endregion //MaskedTextBoxEx Class    
}

#endregion //DateTimePicker.cs
