using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.ComponentModel.Design;

namespace SharpLibrary.WinControls
{
    #region ListViewComboBox Supporting Declarations

    /// <summary>
    /// Defines the DisplayMode of ListViewComboBox
    /// </summary>
    public enum ListViewComboBoxDisplayMode
    {
        /// <summary>
        /// DropDown List display One Column only (for single column list or multicolumn list), use DisplayColumnIndex to set the column to be displayed from the listview.
        /// </summary>
        SingleColumn,

        /// <summary>
        /// DropDown List display two or more columns, ListViewComboBox.ColumnHeader widths are used or new column widths are calculated 
        /// if ListViewComboBox.ColumnHeader is empty or the total width is less than specified in DropDownWidth
        /// </summary>
        MultiColumns,
    }

    /// <summary>
    /// Defines the ListViewComboBox control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum ListViewComboBoxProperty
    {
        /// <summary>
        /// A change of display mode can change which column text is shown, so handlers may need to
        /// re-read DisplayColumnIndex as well.
        /// </summary>
        ListViewComboBoxDisplayMode,

        /// <summary>
        /// DisplayColumnIndex picks the list view column shown in SingleColumn mode, as the
        /// DisplayMode summary above describes.
        /// </summary>
        DisplayColumnIndex,
    }

    /// <summary>
    /// ListViewComboBox Delegate for PropertyChange event
    /// </summary>
    public delegate void ListViewComboBoxPropertyChangeEventHandler(ListViewComboBox list, ListViewComboBoxProperty prop);

    #endregion //ListViewComboBox Supporting Declarations  

    #region ListViewComboBox Class
    /// <summary>
    /// An AdvancedComboBox meant to drop down a list view. Its property enum and delegate name
    /// it; no file uses more of it.
    /// </summary>
    [ToolboxItem(true)]
    public class ListViewComboBox : AdvancedComboBox
    {
    }
    #endregion //ListViewComboBox Class    
}
