using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;

namespace SharpLibrary.WinControls
{
    #region Public Enumerations

    /// <summary>
    /// Defines the LabelEx properties that raise a PropertyChange event when changed
    /// </summary>
    public enum LabelExProperty
    {
        /// <summary>
        /// Image property that raise property changed event (PropertyChange)
        /// </summary>
        Image,

        /// <summary>
        /// ImageAlign property that raise property changed event (PropertyChange)
        /// </summary>
        ImageAlign,

        /// <summary>
        /// ImageList property that raise property changed event (PropertyChange)
        /// </summary>
        ImageList,

        /// <summary>
        /// ImageIndex property that raise property changed event (PropertyChange)
        /// </summary>
        ImageIndex,

        /// <summary>
        /// ImageMargin property that raise property changed event (PropertyChange)
        /// </summary>
        ImageMargin,

        /// <summary>
        /// TextAlign property that raise property changed event (PropertyChange)
        /// </summary>
        TextAlign,

        /// <summary>
        /// TextMargin property that raise property changed event (PropertyChange)
        /// </summary>
        TextMargin,

        /// <summary>
        /// FarMargin property that raise property changed event (PropertyChange)
        /// </summary>
        FarMargin,

        /// <summary>
        /// DisableTextColor property that raise property changed event (PropertyChange)
        /// </summary>
        DisableTextColor,

        /// <summary>
        /// BorderStyleEx Property that raise property changed event (PropertyChange)
        /// </summary>
        BorderStyleEx,

        /// <summary>
        /// UseMnemonic Property that raise property changed event (PropertyChange)
        /// </summary>
        UseMnemonic,

        /// <summary>
        /// AutoSize Property that raise property changed event (PropertyChange)
        /// </summary>
        AutoSize,

        /// <summary>
        /// AutoSizePadding Property that raise property changed event (PropertyChange)
        /// </summary>
        AutoSizePadding,

        /// <summary>
        /// Text property that raise property changed event (PropertyChange)
        /// </summary>
        Text,

        /// <summary>
        /// GradientStartColor property that raise property changed event (PropertyChange)
        /// </summary>
        GradientStartColor,

        /// <summary>
        /// GradientEndColor Property that raise property changed event (PropertyChange)
        /// </summary>
        GradientEndColor,

        /// <summary>
        /// LinearGradient property that raise property changed event (PropertyChange)
        /// </summary>
        LinearGradientMode,

        /// <summary>
        /// TextFX Property that raise property changed event (PropertyChange)
        /// </summary>
        TextFX,

        /// <summary>
        /// ContrastColor Property that raise property changed event (PropertyChange)
        /// </summary>
        ContrastColor,

        /// <summary>
        /// ShadowColor Property that raise property changed event (PropertyChange)
        /// </summary>
        ShadowColor,

        /// <summary>
        /// Orientation Property that raise property changed event (PropertyChange)
        /// </summary>
        Orientation,

        /// <summary>
        /// VerticalTextAngle Property that raise property changed event (PropertyChange)
        /// </summary>
        VerticalTextAngle,
    }

    #endregion //Public Enumerations

    #region LabelEx Supporting Stuff

    /// <summary>
    /// LabelEx Delegate for PropertyChange event
    /// </summary>
    public delegate void LabelExPropertyChangedEventHandler(LabelEx label, LabelExProperty labelProperty);

    #endregion //LabelEx Supporting Stuff
#region LabelEx Class
    /// <summary>
    /// The library's label. Its property enum and delegate name it; no file uses more of it.
    /// </summary>
    [ToolboxItem(true)]
    public class LabelEx : Label
    {
    }
    #endregion //LabelEx Class
}
