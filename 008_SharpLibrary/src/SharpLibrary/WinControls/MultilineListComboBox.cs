using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.ComponentModel.Design;

namespace SharpLibrary.WinControls
{
    #region MultilineListComboBox Supporting Declarations

    /// <summary>
    /// Defines the DisplayMode of MultilineListComboBox
    /// </summary>
    public enum MultilineListComboBoxDisplayMode
    {
        /// <summary>
        /// MultilineListComboBox display both the Item and Subitems (Multicolumn list)
        /// </summary>
        Item,

        /// <summary>
        /// MultilineListComboBox display any of the SubItems of Item (Single column)
        /// </summary>
        SubItem,
    }

    /// <summary>
    /// Defines the MultilineListComboBox control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum MultilineListComboBoxProperty
    {
        /// <summary>
        /// Changing the display mode decides whether DisplaySubItemIndex is used at all, so
        /// handlers may need both members.
        /// </summary>
        MultilineListComboBoxDisplayMode,

        /// <summary>
        /// DisplaySubItemIndex picks the sub-item shown in SubItem mode, as the DisplayMode summary
        /// above describes.
        /// </summary>
        DisplaySubItemIndex,
    }

    /// <summary>
    /// MultilineListComboBox Delegate for PropertyChange event
    /// </summary>
    public delegate void MultilineListComboBoxPropertyChangeEventHandler(MultilineListComboBox list, MultilineListComboBoxProperty property);

    #endregion //MultilineListComboBox Supporting Declarations

    #region MultilineListComboBox Class
    /// <summary>
    /// An AdvancedComboBox meant to drop down a MultilineListBox. Its property enum and delegate
    /// name it; no file uses more of it.
    /// </summary>
    [ToolboxItem(true)]
    public class MultilineListComboBox : AdvancedComboBox
    {
    }
    #endregion //MultilineListComboBox Class
}
