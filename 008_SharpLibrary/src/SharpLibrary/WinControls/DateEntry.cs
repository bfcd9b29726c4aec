/*
 * Holds one date cell: its date, its DateType category, and the layout data (bounds, week number,
 * grid row and column) that gets assigned after construction. Every member is a plain read-write
 * property with no validation.
 */
using System;
using System.Drawing;

namespace SharpLibrary.WinControls
{
    internal class DateEntry
    {
        private DateTime _value;
        /// <summary>
        /// This default is always replaced, because the only constructor sets the type explicitly.
        /// </summary>
        private DateType dateType = DateType.CurrentMonth;
        private Rectangle bounds = Rectangle.Empty;
        /// <summary>
        /// -1 marks a week number that has not been assigned yet; row and col below use the same
        /// marker.
        /// </summary>
        private int weekNumber = -1;
        //matrix position in grid
        private int row = -1;
        private int col = -1;

        public DateEntry(DateTime _value, DateType dateType)
        {
            this._value = _value;
            this.dateType = dateType;
        }

        public DateTime Value
        {
            get { return _value; }
            set { _value = value; }
        }

        public DateType DateType
        {
            get { return dateType; }
            set { dateType = value; }
        }

        public Rectangle Bounds
        {
            get { return bounds; }
            set { bounds = value; }
        }

        public int WeekNumber
        {
            get { return weekNumber; }
            set { weekNumber = value; }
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
