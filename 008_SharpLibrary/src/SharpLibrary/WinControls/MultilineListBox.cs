using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel.Design;
using SharpLibrary.Drawing;
using SharpLibrary.Drawing.Text;

namespace SharpLibrary.WinControls
{
    #region MultilineListBox Supporting Declarations
    /// <summary>
    /// Defines the MultilineListBox control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum MultilineListBoxProperty
    {
        /// <summary>
        /// Members take implicit values in declaration order, so new members belong at the end,
        /// after SelectedItem.
        /// </summary>
        BorderStyleEx,

        BackColor,

        /// <summary>
        /// InvalidateOnPropertyChanged is itself reported as a changed property, alongside the
        /// visual properties it governs.
        /// </summary>
        InvalidateOnPropertyChanged,

        LeftMargin,

        ItemVerticalMargin,

        ExtraVerticalMargin,

        SubItemVerticalMargin,

        ImageList,

        SubItemImageList,

        DrawDividerLine,

        DividerLineColor,

        DividerLineMargin,

        /// <summary>
        /// NumberOfLines is reported on its own, so handlers that size items must react to it as
        /// well as to the margins and fonts.
        /// </summary>
        NumberOfLines,

        SelectedItemBackgroundImage,

        SelectedItemBackColor,

        SelectedItemForeColor,

        SelectedItemBorderColor,

        SelectedItemUnfocusColor,

        Sorting,

        SelectionMode,

        TopIndex,

        ItemFont,

        SubItemFont,

        SubItemsUseIcons,

        EvenRowsBorderColor,

        OddRowsBorderColor,

        GradientStartColor,

        GradientEndColor,

        /// <summary>
        /// CheckBoxesImageList, ShowCheckBoxes and UseCheckBoxIndeterminateState are reported
        /// separately, so handlers that draw check boxes must watch all three.
        /// </summary>
        CheckBoxesImageList,

        ShowCheckBoxes,

        UseCheckBoxIndeterminateState,

        SelectedItem,
    }

    /// <summary>
    /// MultilineListBox Delegate for PropertyChange event
    /// </summary>
    public delegate void MultilineListBoxPropertyChangeEventHandler(MultilineListBox list, MultilineListBoxProperty prop);
    #endregion //MultilineListBox Supporting Declarations 

    #region MultilineListBoxItem Supportingn Declarations

    /// <summary>
    /// Properties of a single list item that raise its change event. Members are implicit and
    /// ordered, so append new ones at the end.
    /// </summary>
    public enum MultilineListBoxItemProperty
    {
        FontStyle,

        BackColor,

        ForeColor,

        Text,

        Item,

        ImageIndex,

        Tag,

        LeftMargin,

        IconToTextMargin,

        ShowCheckBox,

        CheckedState,
    }

    /// <summary>
    /// MultilineListBoxItem Delegate for PropertyChangeEvent
    /// </summary>
    public delegate void MultilineListBoxItemPropertyChangeEventHandler(MultilineListBoxItem item, MultilineListBoxItemProperty prop);

    #endregion //MultilineListBoxItem Supportingn Declarations 

    #region MultilineListBoxSubItem Supportingn Declarations

    /// <summary>
    /// Sub-items report a smaller set than items: there is no BackColor or Item member here, so
    /// changes to those are never raised through this enum.
    /// </summary>
    public enum MultilineListBoxSubItemProperty
    {
        FontStyle,

        ForeColor,

        Text,

        ImageIndex,

        Tag,

        LeftMargin,

        IconToTextMargin,

        ShowCheckBox,

        CheckedState,
    }

    /// <summary>
    /// MultilineListBoxSubItem Delegate for PropertyChangeEvent
    /// </summary>
    public delegate void MultilineListBoxSubItemPropertyChangeEventHandler(MultilineListBoxSubItem subItem, MultilineListBoxSubItemProperty prop);

    #endregion //MultilineListBoxSubItem Supportingn Declarations  

    #region MultilineListBox Class
    #endregion //MultilineListBox Class 
}
