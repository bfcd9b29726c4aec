using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using SharpLibrary;
using SharpLibrary.Native;
using SharpLibrary.NamedObjectDesigner;
using SharpLibrary.Win32;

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
    /// <summary>
    /// A ListView that sorts its rows by the column whose header is clicked, alternating
    /// descending and ascending, comparing the column's texts as strings, numbers or dates
    /// (SetColumnSortFormat), or by a caller's ListSortEvent. On Windows its header window is
    /// hooked (HeaderHook) for hot and pressed header items.
    /// </summary>
    [ToolboxItem(true)]
    public class ListViewEx : ListView
    {
        private const int LVM_GETHEADER = 0x101F;

        private HeaderHook headerHook;
        private Hashtable rowSorterHelpers = new Hashtable();
        private SortOrder sortOrder = SortOrder.None;
        private int lastSortedColumn;
        private bool sortingEnabled = true;
        private bool disableColumnClickSorting;
        private bool useXPThemedHeader;
        private bool useHeaderCustomDoubleBuffering;
        private Color headerBackColor = SystemColors.Control;
        private int hotHeaderItem = -1;
        private int pressedHeaderItem = -1;
        private Point lastMousePosition = Point.Empty;
        private bool tracking;
        private bool firingColumnClick;

        [Category("ListViewEx Events"), Description("Raised when a ListViewExProperty changes")]
        public event ListViewExPropertyChangeEventHandler PropertyChange;

        public ListViewEx()
        {
            View = View.Details;
            FullRowSelect = true;
        }

        #region Properties
        /// <summary>
        /// The order the rows were last sorted in; None until a header is clicked.
        /// </summary>
        [Category("ListViewEx Properties"), DefaultValue(SortOrder.None), Localizable(true)]
        public SortOrder SortOrder
        {
            get { return sortOrder; }
            set
            {
                if (sortOrder != value)
                {
                    sortOrder = value;
                    OnPropertyChanged(ListViewExProperty.SortOrder);
                }
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int LastSortedColumn
        {
            get { return lastSortedColumn; }
            set { lastSortedColumn = value; }
        }

        [Category("ListViewEx Properties"), DefaultValue(true), Localizable(true)]
        public bool SortingEnabled
        {
            get { return sortingEnabled; }
            set
            {
                if (sortingEnabled != value)
                {
                    sortingEnabled = value;
                    OnPropertyChanged(ListViewExProperty.SortingEnabled);
                }
            }
        }

        /// <summary>
        /// Keeps a header click from sorting and from raising ColumnClick.
        /// </summary>
        [Category("ListViewEx Properties"), DefaultValue(false), Localizable(true)]
        public bool DisableColumnClickSorting
        {
            get { return disableColumnClickSorting; }
            set { disableColumnClickSorting = value; }
        }

        [Category("ListViewEx Properties"), DefaultValue(false), Localizable(true)]
        public bool UseXPThemedHeader
        {
            get { return useXPThemedHeader; }
            set { useXPThemedHeader = value; }
        }

        [Category("ListViewEx Properties"), DefaultValue(false), Localizable(true)]
        public bool UseHeaderCustomDoubleBuffering
        {
            get { return useHeaderCustomDoubleBuffering; }
            set { useHeaderCustomDoubleBuffering = value; }
        }

        [Category("ListViewEx Properties"), Localizable(true)]
        public Color HeaderBackColor
        {
            get { return headerBackColor; }
            set
            {
                if (headerBackColor != value)
                {
                    headerBackColor = value;
                    OnPropertyChanged(ListViewExProperty.HeaderBackColor);
                }
            }
        }

        /// <summary>
        /// The header item under the mouse, -1 for none.
        /// </summary>
        internal int HotHeaderItem
        {
            get { return hotHeaderItem; }
            set { hotHeaderItem = value; }
        }

        internal int PressedHeaderItem
        {
            get { return pressedHeaderItem; }
            set { pressedHeaderItem = value; }
        }

        internal Point LastMousePosition
        {
            get { return lastMousePosition; }
            set { lastMousePosition = value; }
        }

        /// <summary>
        /// True while a column divider is dragged.
        /// </summary>
        internal bool Tracking
        {
            get { return tracking; }
        }

        internal bool DoingResizing
        {
            get { return tracking; }
        }
        #endregion

        #region Sorting
        /// <summary>
        /// Compares the texts of the column as the format says when sorting by it.
        /// </summary>
        public void SetColumnSortFormat(int columnIndex, SortedListViewFormatType format)
        {
            rowSorterHelpers[columnIndex] = new RowSorterHelper(columnIndex, format);
        }

        /// <summary>
        /// Compares the rows with sortEvent when sorting by the column.
        /// </summary>
        public void SetColumnSortFormat(int columnIndex, ListSortEvent sortEvent)
        {
            rowSorterHelpers[columnIndex] = new RowSorterHelper(columnIndex, SortedListViewFormatType.Custom, sortEvent);
        }

        internal RowSorterHelper GetRowSorterHelper()
        {
            return (RowSorterHelper)rowSorterHelpers[lastSortedColumn];
        }

        /// <summary>
        /// Sorts the rows by LastSortedColumn in SortOrder; rows added later take their place.
        /// </summary>
        public new void Sort()
        {
            if (ListViewItemSorter is CompareListItems)
                base.Sort();
            else
                ListViewItemSorter = new CompareListItems(this);
        }

        internal int DoCompareStrings(string x, string y, SortOrder order)
        {
            return Signed(string.Compare(x, y, StringComparison.CurrentCulture), order);
        }

        internal int DoCompareNumbers(string x, string y, SortOrder order)
        {
            double a, b;
            if (!double.TryParse(x, out a) || !double.TryParse(y, out b))
                return DoCompareStrings(x, y, order);
            return Signed(a.CompareTo(b), order);
        }

        internal int DoCompareDates(string x, string y, SortOrder order)
        {
            DateTime a, b;
            if (!DateTime.TryParse(x, out a) || !DateTime.TryParse(y, out b))
                return DoCompareStrings(x, y, order);
            return Signed(a.CompareTo(b), order);
        }

        private static int Signed(int result, SortOrder order)
        {
            return order == SortOrder.Descending ? -result : result;
        }

        /// <summary>
        /// Sorting moves the rows, so controls placed over cells are hidden until placed again.
        /// </summary>
        internal void ForceEmbeddedControlsInvisible()
        {
            foreach (Control control in Controls)
                control.Visible = false;
        }
        #endregion

        #region Header
        /// <summary>
        /// The bounds of a column's header item in the header's coordinates.
        /// </summary>
        internal Rectangle GetHeaderItemRect(int index)
        {
            int left = 0;
            foreach (ColumnHeader column in Columns)
            {
                if (column.DisplayIndex < Columns[index].DisplayIndex)
                    left += column.Width;
            }
            int height = Items.Count > 0 ? Items[0].Bounds.Top : Font.Height + 8;
            return new Rectangle(left, 0, Columns[index].Width, height);
        }

        /// <summary>
        /// Raises ColumnClick for a click the header hook saw.
        /// </summary>
        internal void FireColumnClick(int column)
        {
            firingColumnClick = true;
            try
            {
                OnColumnClick(new ColumnClickEventArgs(column));
            }
            finally
            {
                firingColumnClick = false;
            }
        }

        /// <summary>
        /// Without a hooked header (off Windows) the click sorts here, as the hook does.
        /// </summary>
        protected override void OnColumnClick(ColumnClickEventArgs e)
        {
            if (!firingColumnClick && headerHook != null && headerHook.Handle != IntPtr.Zero)
                return;
            if (!firingColumnClick)
            {
                if (disableColumnClickSorting)
                    return;
                if (sortingEnabled)
                {
                    lastSortedColumn = e.Column;
                    SortOrder = sortOrder == SortOrder.Descending ? SortOrder.Ascending : SortOrder.Descending;
                    ForceEmbeddedControlsInvisible();
                    Sort();
                }
            }
            base.OnColumnClick(e);
        }

        protected override void OnColumnWidthChanging(ColumnWidthChangingEventArgs e)
        {
            tracking = true;
            base.OnColumnWidthChanging(e);
        }

        protected override void OnColumnWidthChanged(ColumnWidthChangedEventArgs e)
        {
            tracking = false;
            base.OnColumnWidthChanged(e);
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            IntPtr header = new IntPtr(WindowsAPI.SendMessage(Handle, LVM_GETHEADER, 0, 0));
            if (header != IntPtr.Zero)
            {
                headerHook = new HeaderHook(this);
                headerHook.AssignHandle(header);
            }
        }

        protected override void OnHandleDestroyed(EventArgs e)
        {
            if (headerHook != null)
                headerHook.ReleaseHandle();
            headerHook = null;
            base.OnHandleDestroyed(e);
        }
        #endregion

        protected virtual void OnPropertyChanged(ListViewExProperty property)
        {
            if (PropertyChange != null)
                PropertyChange(this, property);
            Invalidate();
        }
    }
    #endregion //ListViewEx Class    
}
