using System;
using System.Windows.Forms;
using System.ComponentModel.Design;
using SharpLibrary.Native;

namespace SharpLibrary.WinControls
{
    #region NumericUpDownEx Supporting Declarations - properties and delegate

    /// <summary>
    /// Defines the NumericUpDownEx control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum NumericUpDownExProperty
    {
        /// <summary>
        /// DrawFlat property that raises property changed event
        /// </summary>
        DrawFlat,

        /// <summary>
        /// BorderColor property that raises property changed event
        /// </summary>
        BorderColor,

        /// <summary>
        /// ArrowColor property that raises property changed event
        /// </summary>
        ArrowColor,

        /// <summary>
        /// ArrowsNormalBackColor property that raises property changed event
        /// </summary>
        ArrowsNormalBackColor,

        /// <summary>
        /// ArrowsHotBackColor property that raise property changed event
        /// </summary>
        ArrowsHotBackColor,

        /// <summary>
        /// ArrowsPressedBackColor property that raises property changed event
        /// </summary>
        ArrowsPressedBackColor,

        /// <summary>
        /// DisableHotTracking property that raises property changed event
        /// </summary>
        DisableHotTracking,

        /// <summary>
        /// CustomBorderColor property that raises property changed event
        /// </summary>
        CustomBorderColor,

        /// <summary>
        /// VisualStyle property that raises property changed event
        /// </summary>
        VisualStyle,

        /// <summary>
        /// DrawRoundedCorners property that raises property changed event
        /// </summary>
        DrawRoundedCorners,

        /// <summary>
        /// This member has no summary and takes the next implicit value after DrawRoundedCorners.
        /// New members belong after it.
        /// </summary>
        DrawArrowsHighlightedOnFixedBorder,
    }
    
    /// <summary>
    /// NumericUpDownEx Delegate for PropertyChange event
    /// </summary>
    public delegate void NumericUpDownExPropertyChangedEventHandler(NumericUpDownEx numericUpDown, NumericUpDownExProperty upDownProperty);
    #endregion //NumericUpDownEx Supporting Declarations - properties and delegate       

    #region NumericUpDownEx Class   
    #endregion //NumericUpDownEx Class
}
