using System;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    #region PercentTextBoxSupporting Declarations

    /// <summary>
    /// Defines the PercentTextBox control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum PercentTextBoxProperty
    {
        /// <summary>
        /// PercentSymbol Property that fires the PropertyChange event when it is changed
        /// </summary>
        PercentSymbol,

        /// <summary>
        /// PercentValue Property that fires the PropertyChange event when it is changed
        /// </summary>
        PercentValue,
    }

    /// <summary>
    /// PercentTextBox Delegate for PropertyChange event
    /// </summary>
    public delegate void PercentTextBoxPropertyChangedEventHandler(PercentTextBox percentTextBox, PercentTextBoxProperty textBoxProperty);
    #endregion //PercentTextBoxSupporting Declarations
    #region PercentTextBox Control

    #endregion //PercentTextBox Control
}
