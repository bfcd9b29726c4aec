/*
 * Holds the layout state for one month panel: its fixed row and column, the rectangles for the
 * panel, the title and year text, the title and footer areas, and the arrays of date cells,
 * week-number cells and day-name cells. Apart from row and column, every value is set from outside
 * through plain properties, and nothing here computes layout itself. Unset rectangles stay Empty
 * and unset numbers stay -1.
 */
using System.Drawing;

namespace SharpLibrary.WinControls
{
    internal class MonthInfo
    {
        private const int DAYS_IN_WEEK = 7;

        private int row;
        private int col;

        private Rectangle monthRect = Rectangle.Empty;
        private Rectangle monthTitleRect = Rectangle.Empty;
        private Rectangle monthYearRect = Rectangle.Empty;

        private Rectangle titleAreaRect = Rectangle.Empty;
        private Rectangle footerAreaRect = Rectangle.Empty;

        private string monthTitle = string.Empty;

        /// <summary>
        /// -1 means the year has not been assigned yet; monthIndex and dateEntriesTopOffset use the
        /// same marker.
        /// </summary>
        private int monthYear = -1;
        private int monthIndex = -1;

        /// <summary>
        /// Stays null until assigned, because unlike dayNames the constructor allocates neither
        /// this nor weekNumbers.
        /// </summary>
        private DateEntry[] dateEntries;

        private DateEntry[] weekNumbers;
        private DateEntry[] dayNames;

        private int dateEntriesTopOffset = -1;

        public MonthInfo(int row, int col)
        {
            this.row = row;
            this.col = col;

            // Allocates seven slots, one per weekday, but each slot stays null until an entry is
            // stored into it.
            dayNames = new DateEntry[DAYS_IN_WEEK];
        }

        public DateEntry[] DateEntries
        {
            get { return dateEntries; }
            set { dateEntries = value; }
        }

        public DateEntry[] WeekNumbers
        {
            get { return weekNumbers; }
            set { weekNumbers = value; }
        }

        public DateEntry[] DayNames
        {
            get { return dayNames; }
            set { dayNames = value; }
        }

        /// <summary>
        /// Row and Col have no setters, so a panel's position is fixed at construction.
        /// </summary>
        public int Row
        {
            get { return row; }
        }

        public int Col
        {
            get { return col; }
        }

        public Rectangle MonthRect
        {
            get { return monthRect; }
            set { monthRect = value; }
        }

        public Rectangle MonthTitleRect
        {
            get { return monthTitleRect; }
            set { monthTitleRect = value; }
        }

        public Rectangle MonthYearRect
        {
            get { return monthYearRect; }
            set { monthYearRect = value; }
        }

        public string MonthTitle
        {
            get { return monthTitle; }
            set { monthTitle = value; }
        }

        public int MonthYear
        {
            get { return monthYear; }
            set { monthYear = value; }
        }

        public int MonthIndex
        {
            get { return monthIndex; }
            set { monthIndex = value; }
        }

        public Rectangle TitleAreaRect
        {
            get { return titleAreaRect; }
            set { titleAreaRect = value; }
        }

        public Rectangle FooterAreaRect
        {
            get { return footerAreaRect; }
            set { footerAreaRect = value; }
        }

        public int DateEntriesTopOffset
        {
            get { return dateEntriesTopOffset; }
            set { dateEntriesTopOffset = value; }
        }
    }
}
