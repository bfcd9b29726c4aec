using System;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using SharpLibrary;
using SharpLibrary.Menus;

namespace SharpLibrary.WinControls
{
    /// <summary>
    /// OfficeListBoxItemDragHandler delegate
    /// </summary>
    public delegate bool OfficeListBoxItemDragHandler(OfficeListBox officeListBox, OfficeListBoxItem item);

    /// <summary>
    /// OfficeListBoxBeforePopup delegate
    /// </summary>
    /// <param name="item">OfficeListBoxItem that raised this event</param>
    /// <param name="popupMenu">PopupMenu that was shown (can be changed to add or modify the items of the PopupMenu)</param>
    public delegate void OfficeListBoxBeforePopupEventHandler(OfficeListBox officeListBox, OfficeListBoxItem item, PopupMenu popupMenu, Rectangle arrowBounds);

    /// <summary>
    /// Defines the OfficeListBox control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum OfficeListBoxProperty
    {
        /// <summary>
        /// Members take implicit values in declaration order, so new members belong at the end,
        /// after SubItemLeftMargin.
        /// </summary>
        NumberOfLines,

        /// <summary>
        /// ItemToSubItemMargin and NumberOfLines both affect item height, so a handler that sizes
        /// items must watch both.
        /// </summary>
        ItemToSubItemMargin,
        DrawComboBoxArrow,

        DrawItemSeparatorLine,

        SeparatorLineColor,

        /// <summary>
        /// The selection gradient has a start color and an end color, and each is reported
        /// separately.
        /// </summary>
        SelectionGradientStartColor,

        SelectionGradientEndColor,

        ItemFont,

        SubItemFont,

        /// <summary>
        /// SubItemImageList is reported on its own. There is no matching item image list member in
        /// this enum.
        /// </summary>
        SubItemImageList,
        ItemLeftMargin,
        /// <summary>
        /// ItemLeftMargin and SubItemLeftMargin are independent, so item and sub-item text can
        /// start at different offsets.
        /// </summary>
        SubItemLeftMargin,
    }

    /// <summary>
    /// OfficeListBox Delegate for PropertyChange event
    /// </summary>
    public delegate void OfficeListBoxPropertyChangeEventHandler(OfficeListBox officeListBox, OfficeListBoxProperty prop);
}
