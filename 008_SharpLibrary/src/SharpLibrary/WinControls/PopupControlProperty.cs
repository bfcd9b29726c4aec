using System;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel.Design;
using SharpLibrary.Drawing;
using SharpLibrary.Native;
using SharpLibrary.Drawing.Text;
using System.Drawing.Drawing2D;

namespace SharpLibrary.WinControls
{
    /// <summary>
    /// Defines the PopupControl control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum PopupControlProperty
    {
        /// <summary>
        /// Members take implicit values in declaration order, so new members belong at the end,
        /// after CloseOnLostFocus.
        /// </summary>
        DropDownBorderColor,

        ResizeBarColor,

        ResizeBarBorderColor,

        ReversibleFrameWidth,

        DropDownResizeMode,

        ShowResizeBar,

        ShowResizeGrip,

        ResizeGripColor,

        CloseButtonForeColor,

        CloseButtonHotBackColor,

        CloseButtonHotBorderColor,

        DropDownCloseMode,

        VisualStyle,

        /// <summary>
        /// ParentControl and ChildControl are reported separately, so a handler that wires the
        /// popup must watch both.
        /// </summary>
        ParentControl,

        ChildControl,

        /// <summary>
        /// DropDownWidth and DropDownHeight are separate members; one resize may raise both.
        /// </summary>
        DropDownWidth,

        DropDownHeight,

        CloseOnLostFocus,
    }

    /// <summary>
    /// PopupControl Delegate for PropertyChange event
    /// </summary>
    public delegate void PopupControlPropertyChangeEventHandler(PopupControl popup, PopupControlProperty prop);

    /// <summary>
    /// PopupControlHideDropDown delegate
    /// </summary>
    public delegate void PopupControlHideDropDownEventHandler(PopupEventArgs e);
}
