using System;
using System.Collections.Generic;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.ComponentModel.Design;

using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
    ///<summary>
    /// Represents a tuple with column index and specified color.
    ///</summary>
    public class CustomColorColumn
    {
        /// <summary>
        /// Both fields are always overwritten by the constructor and have no setters.
        /// </summary>
        int index = -1;
        Color color = Color.Empty;

        public CustomColorColumn(int index, Color color)
        {
            this.index = index;
            this.color = color;
        }

        /// <summary>
        /// Gets the column index this color is associated with
        /// </summary>
        public int Index
        {
            get { return index; }
        }

        /// <summary>
        /// Gets the color associated with this column
        /// </summary>
        public Color Color
        {
            get { return color; }
        }
    }

    /// <summary>
    /// Represents information about the current item.
    /// </summary>
    public class ItemInfo
    {
        private Size textSize = Size.Empty;
        private Image image;
        private object tag;

        public ItemInfo()
        {
        }

        public Size TextSize
        {
            get { return textSize; }
            set { textSize = value; }
        }

        public Image Image
        {
            get { return image; }
            set { image = value; }
        }

        public Object Tag
        {
            get { return tag; }
            set { tag = value; }
        }
    }

    /// <summary>
    /// Handles position holder object that stores the physical and logical position of a column.
    /// </summary>
    public class ColumnPositionHolder
    {
        /// <summary>
        /// Physical is where the column is displayed and logical is its index in Columns. Both stay
        /// -1 only until the constructor sets them.
        /// </summary>
        int physicalPosition = -1;
        int logicalPosition = -1;

        /// <summary>
        /// Constructor initializes <seealso cref="PhysicalPosition"/> and <seealso cref="LogicalPosition"/> properties.
        /// </summary>
        /// <param name="physicalPosition"></param>
        /// <param name="logicalPosition"></param>
        public ColumnPositionHolder(int physicalPosition, int logicalPosition)
        {
            this.physicalPosition = physicalPosition;
            this.logicalPosition = logicalPosition;
        }

        /// <summary>
        /// Gets or sets the physical position for the column
        /// </summary>
        public int PhysicalPosition
        {
            get { return physicalPosition; }
            set { physicalPosition = value; }
        }

        /// <summary>
        /// Gets or sets the logical position (index) for the column
        /// </summary>
        public int LogicalPosition
        {
            get { return logicalPosition; }
            set { logicalPosition = value; }
        }
    }

    /// <summary>
    /// Handles header icon helper object that is used to store the chosen header icon index and the respective (logical) header index.
    /// </summary>
    internal class HeaderIconHelper
    {
        int headerIndex;
        int iconIndex;

        public HeaderIconHelper(int HeaderIndex, int IconIndex)
        {
            headerIndex = HeaderIndex;
            iconIndex = IconIndex;
        }

        public int HeaderIndex
        {
            get { return headerIndex; }
            set { headerIndex = value; }
        }

        public int IconIndex
        {
            get { return iconIndex; }
            set { iconIndex = value; }
        }
    }

    /// <summary>
    /// Handles a list view sub-item associated with a chosen icon index.
    /// </summary>
    internal class ListViewSubItemIconHelper
    {
        ListViewItem.ListViewSubItem subItem;
        int iconIndex;

        public ListViewSubItemIconHelper(ListViewItem.ListViewSubItem subItem, int iconIndex)
        {
            this.subItem = subItem;
            this.iconIndex = iconIndex;
        }

        public ListViewItem.ListViewSubItem ListViewSubItem
        {
            get { return subItem; }
            set { subItem = value; }
        }

        public int IconIndex
        {
            get { return iconIndex; }
            set { iconIndex = value; }
        }
    }

    /// <summary>
    /// Handles a row sorter object used when the list view must sort a column with a specific format.
    /// </summary>
    internal class RowSorterHelper
    {
        int columnIndex;
        SortedListViewFormatType format;
        ListSortEvent sortEvent;

        public RowSorterHelper(int columnIndex, SortedListViewFormatType format)
        {
            this.columnIndex = columnIndex;
            this.format = format;
        }

        public RowSorterHelper(int columnIndex, SortedListViewFormatType format, ListSortEvent sortEvent)
        {
            this.columnIndex = columnIndex;
            this.format = format;
            this.sortEvent = sortEvent;
        }

        public int ColumnIndex
        {
            get { return columnIndex; }
            set { columnIndex = value; }
        }

        public SortedListViewFormatType Format
        {
            get { return format; }
            set { format = value; }
        }

        public ListSortEvent SortEvent
        {
            get { return sortEvent; }
            set { sortEvent = value; }
        }
    }

    /// <summary>
    /// Handles a clipped item object used when the list view must has tooltip info attached on a sub-item (a text that has been clipped).
    /// </summary>
    internal class ClippedItem
    {
        int row = -1;
        int col = -1;
        bool clipped;
        Rectangle bounds = Rectangle.Empty;
        string tooltip = String.Empty;

        public ClippedItem(int row, int col, bool clipped, Rectangle bounds, string tooltip)
        {
            this.row = row;
            this.col = col;
            this.clipped = clipped;
            this.bounds = bounds;
            this.tooltip = tooltip;
        }

        public override int GetHashCode()
        {
            // Rows and columns that swap values share a hash. For example, row 1 col 2 and row 2
            // col 1 both give 3. Equals is not overridden, so lookups still match by reference.
            return row ^ col;
        }

        public int Row
        {
            get { return row; }
        }

        public int Col
        {
            get { return col; }
        }

        public bool Clipped
        {
            get { return clipped; }
        }

        public Rectangle Bounds
        {
            get { return bounds; }
            set { bounds = value; }
        }

        public string Tooltip
        {
            get { return tooltip; }
        }
    }

    /// <summary>
    /// Handles a header hook object that enables the owner-draw mode on the custom list view.
    /// </summary>
    internal class HeaderHook : NativeWindow
    {
        ListViewEx listView;
        private bool gotLeftButtonDoubleClick = false;
        DoubleBuffer doubleBuffer = null;
        Graphics doubleBufferGraphics = null;

        // Variable used to help to sort a column when the header is clicked.
        Point mouseDownPos = Point.Empty;

        public HeaderHook(ListViewEx lv)
        {
            listView = lv;
        }

        protected override void WndProc(ref Message m)
        {
            int msg = m.Msg;

            const int WM_MOUSEMOVE = 0x200;
            const int WM_LBUTTONUP = 0x202;
            const int WM_LBUTTONDOWN = 0x201;
            const int WM_LBUTTONDBLCLK = 0x203;
            const int WM_MOUSELEAVE = 0x2A3;
            const int WM_PAINT = 0x000F;
            const int WM_SIZE = 0x0005;
            const int WM_SETFONT = 0x0030;

            // This stays at (0,0) for messages other than move, button down and button up.
            Point mousePosition = new Point(0, 0);

            // For mouse hovering effect.
            if (msg == WM_MOUSEMOVE && listView != null)
            {
                // Hot tracking runs only with the themed header active. The leave request makes
                // Windows send WM_MOUSELEAVE, which clears the hot item below.
                if (listView.UseXPThemedHeader && WindowsAPI.IsWindowsXPThemeEnabled())
                {
                    DrawUtil.RequestMouseLeaveMessage(m.HWnd);

                    mousePosition = WindowsAPI.GetPointFromLPARAM(m.LParam.ToInt32());
                    // Any hover move resets LastMousePosition. Only button down and button up
                    // record a real point.
                    listView.LastMousePosition = Point.Empty;
                    for (int i = 0; i < listView.Columns.Count; i++)
                    {
                        Rectangle headerBounds = listView.GetHeaderItemRect(i);
                        // The header is invalidated only when the hot column changes. Hovering
                        // over no column leaves the previous hot item in place until the mouse
                        // leaves.
                        if (headerBounds.Contains(mousePosition) && listView.HotHeaderItem != i)
                        {
                            listView.HotHeaderItem = i;
                            WindowsAPI.InvalidateRect(m.HWnd, IntPtr.Zero, 0);
                            break;
                        }
                    }
                }
            }

            // For mouse hovering effect (Part 2).
            if (msg == WM_MOUSELEAVE && listView != null)
            {
                if (listView.UseXPThemedHeader && WindowsAPI.IsWindowsXPThemeEnabled())
                {
                    // Removing the hot track effect when the mouse leaves the control.
                    if (listView.HotHeaderItem != -1)
                    {
                        listView.HotHeaderItem = -1;
                        WindowsAPI.InvalidateRect(m.HWnd, IntPtr.Zero, 0);
                    }
                }
            }

            // Remembers a double click so that the following button release does not sort.
            if (msg == WM_LBUTTONDBLCLK)
            {
                gotLeftButtonDoubleClick = true;
            }

            if (msg == WM_LBUTTONDOWN || msg == WM_LBUTTONUP)
            {
                mousePosition = WindowsAPI.GetPointFromLPARAM(m.LParam.ToInt32());
                listView.LastMousePosition = mousePosition;
            }

            // A custom sorting code (with variable support).
            // Used when the mouse left button is clicked in the header control, 
            // except when the header control is simply being resized.
            if (listView.SortingEnabled && msg == WM_LBUTTONDOWN && !listView.Tracking)
            {
                mouseDownPos = mousePosition;
                for (int i = 0; i < listView.Columns.Count; i++)
                {
                    Rectangle headerBounds = listView.GetHeaderItemRect(i);
                    if (headerBounds.Contains(mouseDownPos))
                    {
                        listView.PressedHeaderItem = i;
                        WindowsAPI.InvalidateRect(m.HWnd, IntPtr.Zero, 0);
                        break;
                    }
                }
            }
            // The release that follows a double click never sorts. The flag is cleared further
            // down, after this check, so this check must run first.
            if (listView.SortingEnabled && msg == WM_LBUTTONUP && !listView.Tracking && !gotLeftButtonDoubleClick)
            {
                int columnTag = -1;

                // The pressed look is cleared on every release before any hit test, so it never
                // sticks when the sort is skipped.
                listView.PressedHeaderItem = -1;
                // When the mouse left button is pressed in a header and
                // its picture is moved to the left or right,
                // this leads to the header sorting being applied.
                // Solution: if the X value is too big then just disable the header sorting.
                bool isBig = Math.Abs(mousePosition.X - mouseDownPos.X) > 5 ? true : false;
                // Request to disable the list view sorting? Don't continue...
                if (!listView.DisableColumnClickSorting && !isBig)
                {
                    // There is no break here, so every column whose bounds contain the point sets
                    // LastSortedColumn and calls ApplySortingLogic.
                    for (int i = 0; i < listView.Columns.Count; i++)
                    {
                        Rectangle headerBounds = listView.GetHeaderItemRect(i);
                        if (headerBounds.Contains(mousePosition))
                        {
                            listView.LastSortedColumn = i;
                            columnTag = i;
                            // Plays the same role as the MS ListView control. Sorting is applied here.
                            ApplySortingLogic();
                        }
                    }
                }
                mouseDownPos = Point.Empty;
                WindowsAPI.InvalidateRect(m.HWnd, IntPtr.Zero, 0);

                // Fires the event to signal that the incoming column has been clicked in the header control.
                if (!listView.DisableColumnClickSorting)
                {
                    // This fires even when no column was hit or the drift was too big. In that
                    // case columnTag is still -1.
                    listView.FireColumnClick(columnTag);
                }
            }
            // Sets this variable to false only if an incoming mouse button up event has been seen.
            if (msg == WM_LBUTTONUP)
            {
                // This must stay after the sorting block. Clearing the flag earlier would let the
                // release that ends a double click sort the column.
                gotLeftButtonDoubleClick = false;
            }

            // WM_PAINT returns without the usual base call at the end.
            // PaintDoubleBufferedHeaderControl already passes the message on with the buffer's DC.
            // While DoingResizing is set, the message is dropped and nothing is painted.
            if (msg == WM_PAINT && listView.UseHeaderCustomDoubleBuffering)
            {
                if (listView.DoingResizing)
                {
                    return;
                }
                PaintDoubleBufferedHeaderControl(ref m);
                return;
            }
            else if (msg == WM_SIZE && listView.UseHeaderCustomDoubleBuffering)
            {
                // The buffer is resized first, then the message still reaches the base handler
                // below.
                UpdateDoubleBuffer();
            }

            // Disable the Windows XP theme for the header control using the API below.
            if (msg == WM_SETFONT && WindowsAPI.IsCommonCtrl6() && listView != null)
            {
                if (!listView.UseXPThemedHeader)
                {
                    WindowsAPI.DisableWindowsXPTheme(this.Handle);
                }
            }

            base.WndProc(ref m);
        }

        /// <summary>
        /// Programmatically paints the header control using double-buffering with the support
        /// from the SharpLibrary.General.DoubleBuffer class implementation.
        /// </summary>
        /// <param name="m"></param>
        private void PaintDoubleBufferedHeaderControl(ref Message m)
        {
            // Get the size of header control that we want to fill
            PAINTSTRUCT ps = new PAINTSTRUCT();
            WindowsAPI.BeginPaint(this.Handle, ref ps);

            // If window is not visible, don't draw it or else it occasionally leave painting artifacts
            if (ps.rcPaint.Width != 0 && ps.rcPaint.Height != 0)
            {
                // Get an managed graphic object in the control to draw to
                Graphics formGraphics = Graphics.FromHdc(ps.hdc);

                // The buffer is created lazily on the first paint if no WM_SIZE has built it yet.
                if (doubleBuffer == null)
                {
                    UpdateDoubleBuffer();
                }

                // first fill the background if we are still not done
                if (listView != null)
                {
                    if (listView.UseXPThemedHeader && WindowsAPI.IsWindowsXPThemeEnabled())
                    {
                        doubleBufferGraphics.Clear(SystemColors.Control);
                    }
                    else
                    {
                        doubleBufferGraphics.Clear(listView.HeaderBackColor);
                    }
                }

                // This app doesn't draw over the background, GetHdc can be safely called
                IntPtr hdc = doubleBufferGraphics.GetHdc();
                // For WM_PAINT, common controls draw into the DC passed in WParam when it is
                // non-zero. This makes the header render into the off-screen buffer instead of the
                // screen.
                m.WParam = hdc;

                // Let the header control draw into the back buffer
                base.WndProc(ref m);

                // We are done drawing into the off-screen buffer, release the hDC
                doubleBufferGraphics.ReleaseHdc(hdc);

                Rectangle clientRect = WindowsAPI.GetClientRect(this.Handle);

                // Draw the off-screen buffer with a single bitBlt operation into the target
                doubleBuffer.PaintFastBuffer(formGraphics, clientRect, 0, 0);

                // Release the forms graphics object after we are done with it
                formGraphics.Dispose();
            }

            // Release all DC objects
            WindowsAPI.EndPaint(this.Handle, ref ps);
        }

        internal void ApplySortingLogic()
        {
            // The cycle is None to Descending, Ascending to Descending, and Descending to
            // Ascending. The first click on an unsorted list therefore sorts descending.
            if (listView.SortOrder == SortOrder.None)
            {
                // Sorts the incoming column (descending)...
                listView.SortOrder = SortOrder.Descending;
                // Embedded controls are hidden before sorting, since their rows move.
                listView.ForceEmbeddedControlsInvisible();
                listView.Sort();
            }
            else
            {
                if (listView.SortOrder == SortOrder.Ascending)
                {
                    // Sorts the incoming column (descending)...
                    listView.SortOrder = SortOrder.Descending;
                }
                else
                {
                    // Sorts the incoming column (ascending)...
                    listView.SortOrder = SortOrder.Ascending;
                }
                listView.ForceEmbeddedControlsInvisible();
                listView.Sort();
            }
        }

        /// <summary>
        /// Updates the DoubleBuffer object with a new available size.
        /// </summary>
        internal void UpdateDoubleBuffer()
        {
            Rectangle windowBounds = WindowsAPI.GetWindowRect(this.Handle);
            // A zero or negative window size leaves the existing buffer and graphics untouched.
            if (windowBounds.Width > 0 && windowBounds.Height > 0)
            {
                // Re-use at will. There is no need to create a brand new buffer.
                if (doubleBuffer != null && doubleBuffer.DrawingSurface != null
                    && doubleBuffer.DrawingSurface.Width == windowBounds.Width
                    && doubleBuffer.DrawingSurface.Height == windowBounds.Height)
                    return;
                // Free off the previous double buffer if we have one
                if (doubleBuffer != null)
                {
                    doubleBuffer.Dispose();
                }
                // Create a new double buffer required to draw header control
                doubleBuffer = new DoubleBuffer();
                doubleBufferGraphics = doubleBuffer.RequestBuffer(windowBounds.Width, windowBounds.Height);
            }
        }
    }

    /// <summary>
    /// Helper class used to perform comparisons on list view items with support of variable type format (numbers, dates, reals etc.).
    /// </summary>
    internal class CompareListItems : IComparer
    {
        ListViewEx listView;

        public CompareListItems(ListViewEx lv)
        {
            listView = lv;
        }

        public int Compare(object obj1, object obj2)
        {
            ListViewItem x = (ListViewItem)obj1;
            ListViewItem y = (ListViewItem)obj2;
            if (x == null || y == null)    // Quick check.
            {
                return 0;
            }

            // The helper is looked up again on every comparison, so a change to it during a sort
            // affects the remaining comparisons.
            RowSorterHelper rHelper = listView.GetRowSorterHelper();

            // Declare a value that is the result of the method call.
            string stringX = x.Text;
            string stringY = y.Text;
            int result = 0;
            // Column 0 is compared through the item's own Text. Other columns use the matching
            // sub-item text.
            if (listView.LastSortedColumn != 0)
            {
                // If either row has too few sub-items or a null one, the pair counts as equal.
                if (listView.LastSortedColumn >= x.SubItems.Count ||
                    listView.LastSortedColumn >= y.SubItems.Count)
                {
                    return result;
                }

                if (x.SubItems[listView.LastSortedColumn] == null ||
                    y.SubItems[listView.LastSortedColumn] == null)
                {
                    return result;
                }

                stringX = x.SubItems[listView.LastSortedColumn].Text;
                stringY = y.SubItems[listView.LastSortedColumn].Text;
            }

            if (rHelper != null)
            {
                if (rHelper.Format == SortedListViewFormatType.String)
                {
                    // Compare the two items as strings.
                    result = listView.DoCompareStrings(stringX, stringY, listView.SortOrder);
                }
                else if (rHelper.Format == SortedListViewFormatType.Numeric)
                {
                    // Compare the two items as numbers.
                    result = listView.DoCompareNumbers(stringX, stringY, listView.SortOrder);
                }
                else if (rHelper.Format == SortedListViewFormatType.Date)
                {
                    // Compare the two items as dates.
                    result = listView.DoCompareDates(stringX, stringY, listView.SortOrder);
                }
                else if (rHelper.Format == SortedListViewFormatType.Custom)
                {
                    // Compare the two items as defined by the user.
                    if (rHelper.SortEvent != null)
                    {
                        // The delegate receives whole items, not the column text. A Custom format
                        // with no delegate leaves every pair equal.
                        result = rHelper.SortEvent.Invoke((ListViewItem)obj1, (ListViewItem)obj2);
                        // Handle the delegate function result.
                        if (listView.SortOrder == SortOrder.Descending)
                        {
                            // Under default unchecked arithmetic, int.MinValue times -1 is still
                            // int.MinValue, so that result keeps its sign.
                            result *= -1;
                        }
                    }
                }
            }
            else
            {
                // With no helper registered, the column is sorted as text.
                if (rHelper == null)
                {
                    // Compare the two items as strings.
                    result = listView.DoCompareStrings(stringX, stringY, listView.SortOrder);
                }
            }
            return result;
        }
    }

    /// <summary>
    /// Represents a list view item that will contain an embedded control.
    /// </summary>
    public class ListViewEmbeddedControl
    {
        System.Windows.Forms.Control control;

        // This variable stores the current row of the control.
        int row = -1;
        /// <summary>
        /// Both Row and Col start at -1 until they are assigned.
        /// </summary>
        int col = -1;

        public ListViewEmbeddedControl(System.Windows.Forms.Control control)
        {
            this.control = control;
        }

        public Control Control
        {
            get { return control; }
        }

        public int Row
        {
            get { return row; }
            set { row = value; }
        }

        public int Col
        {
            get { return col; }
            set { col = value; }
        }
    }
}
