using System;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using SharpLibrary;
using SharpLibrary.Native;
using SharpLibrary.NamedObjectDesigner;

namespace SharpLibrary.WinControls
{
    #region ListViewEx Supporting Declarations

    /// <summary>
    /// Defines the ListViewEx control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum ListViewExProperty
    {
        /// <summary>
        /// InitialSortedColumn Property that fires the ChangePropertyValue event when it is changed
        /// </summary>
        InitialSortedColumn,

        /// <summary>
        /// From here on members have no summaries. Their implicit values follow declaration order,
        /// so new members belong at the end, after ForceLastPhysicalColumnIndex.
        /// </summary>
        HeaderImageList,

        HeaderBackColor,

        FlatHeader,

        FlatHeaderLineColor,

        HeaderForeColor,

        HeaderPressedColor,

        SortOrder,

        SortingEnabled,

        CheckBookLookEnabled,

        CheckBookOddRowBackColor,

        CheckBookOddRowForeColor,

        CheckBookEvenRowBackColor,

        CheckBookEvenRowForeColor,

        AutoSizeLastColumn,

        SortedColumnBackColor,

        PaintSortedColumnBackground,

        /// <summary>
        /// The AllowSortingEmpty and EmptyAreLesserValue members come in pairs per data kind: one
        /// decides whether empty cells take part in sorting, the other where they sort.
        /// </summary>
        AllowSortingEmptyNumbers,

        AllowSortingEmptyDates,

        EmptyNumbersAreLesserValue,

        EmptyDatesAreLesserValue,

        EmptyStringsAreLesserValue,

        SmallImageListEx,

        HeaderNumberOfLines,

        SelectedItemBackColor,

        SelectedItemForeColor,

        SelectedItemBorderColor,

        SelectedItemUnfocusBackColor,

        SelectedItemUnfocusForeColor,

        ListViewItemNumberOfLines,

        MultilineAlignment,

        Font,

        HeaderFont,

        UseCustomDoubleBuffering,

        SortArrowStyle,

        FlatArrowColor,

        UseListViewFontForItemsAndSubItems,

        UseHeaderCustomDoubleBuffering,

        SelectedRowAlwaysVisible,

        GrabFocusWhenClickingOnChild,

        UseXPThemedCheckBoxes,

        UseXPThemedHeader,

        EnhancedSelection,

        CurrentSortedColumn,

        /// <summary>
        /// VirtualMode, VirtualItemCount, DrawSortGlyphInVirtualMode and SelectedVirtualItems are
        /// reported separately, so a handler for virtual lists must watch all four.
        /// </summary>
        VirtualMode,

        VirtualItemCount,

        DrawSortGlyphInVirtualMode,

        IgnoreScrollBarThumbTrack,

        UseSystemImageList,

        SelectedVirtualItems,

        EmptyListText,

        EmptyListTextPadding,

        EmptyListImage,

        EmptyListTextAlign,

        /// <summary>
        /// DisableColumnClickSorting Property that fires the ChangePropertyValue event when it is changed
        /// </summary>
        DisableColumnClickSorting,

        /// <summary>
        /// DisplayClippedItemTooltip Property that fires the ChangePropertyValue event when it is changed
        /// </summary>
        DisplayClippedItemTooltip,

        /// <summary>
        /// DrawRowFocus Property that fires the ChangePropertyValue event when it is changed
        /// </summary>
        DrawRowFocus,

        ItemInfoCaching,

        /// <summary>
        /// This is the last member, so a new member added after it keeps every existing value
        /// unchanged.
        /// </summary>
        ForceLastPhysicalColumnIndex,
    }

    /// <summary>
    /// ListViewEx Delegate for PropertyChange event
    /// </summary>
    public delegate void ListViewExPropertyChangeEventHandler(ListViewEx lv, ListViewExProperty prop);

    /// <summary>
    /// ListViewEx Delegate for CacheHint event
    /// </summary>
    public delegate void ListViewExCacheHintEventHandler(ListViewEx lv, int from, int to);

    /// <summary>
    /// ListViewEx Delegate for DrawItemText event
    /// </summary>
    public delegate void ListViewExDrawItemTextEventHandler(ListViewEx lv, Graphics g, ListViewItem.ListViewSubItem subItem, Rectangle bounds, int row, int col, out bool handled);

    /// <summary>
    /// ListViewEx Delegate for GetIconIndex event
    /// </summary>
    public delegate int ListViewExGetIconIndexEventHandler(ListViewEx lv, ListViewItem item);

    /// <summary>
    /// Delegate used to compare two ListViewItems when sorting
    /// </summary>
    public delegate int ListSortEvent(ListViewItem item1, ListViewItem item2);

    /// <summary>
    /// Defines the vertical alignment of multiline items
    /// </summary>
    public enum MultilineAlignment
    {
        /// <summary>
        /// Top is the zero value and so the default for an unset MultilineAlignment.
        /// </summary>
        Top,

        /// <summary>
        /// Center places the multiline block vertically in the middle of the item bounds.
        /// </summary>
        Center,
    }

    #endregion //ListViewEx Supporting Declarations    

    #region ListViewEx Class    

    #endregion //ListViewEx Class    
}
