using System;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel.Design;
using SharpLibrary;
using SharpLibrary.Utilities;
using SharpLibrary.Drawing;
using SharpLibrary.Drawing.Text;

namespace SharpLibrary.WinControls
{
    #region ListBoxEx Supporting Declarations

    /// <summary>
    /// Defines the ListBoxEx control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum ListBoxExProperty
    {
        /// <summary>
        /// Members take implicit values in declaration order, and handlers switch on them to learn
        /// which property changed. Add new members at the end so the earlier values stay the same.
        /// </summary>
        TextLeftMargin,

        TextTopMargin,

        TextBottomMargin,

        /// <summary>
        /// The three SelectedItem colors are used while the list has focus. The two Unfocus members
        /// below are their counterparts for when it does not.
        /// </summary>
        SelectedItemBackColor,

        SelectedItemForeColor,

        SelectedItemBorderColor,

        SelectedItemUnfocusBackColor,

        SelectedItemUnfocusForeColor,

        EnhancedSelection,

        /// <summary>
        /// ImageList, IconLeftMargin and IconToTextMargin are reported separately, so a handler
        /// that lays out the icons must watch all three.
        /// </summary>
        ImageList,

        IconLeftMargin,

        IconToTextMargin,
    }

    /// <summary>
    /// ListBoxEx Delegate for PropertyChange event
    /// </summary>
    public delegate void ListBoxExPropertyChangeEventHandler(ListBoxEx lb, ListBoxExProperty prop);

    #endregion //ListBoxEx Supporting Declarations 

    #region ListBoxEx Class    

    #endregion //ListBoxEx Class 
}
