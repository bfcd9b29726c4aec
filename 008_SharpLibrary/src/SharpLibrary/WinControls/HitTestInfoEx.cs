/*
 * Carries the result of a hit test: the tested point, the area it fell in, and optionally the date
 * under it. Instances cannot be changed once built, and only code inside this assembly can create
 * them.
 */
using System;
using System.Drawing;

namespace SharpLibrary.WinControls
{
    public class HitTestInfoEx
    {
        private DateTime dateTime;
        private MonthCalendarExHitArea hitArea;
        private Point pt;

        /// <summary>
        /// With this overload the date stays at default(DateTime), which is midnight on 1 January
        /// of year 1.
        /// </summary>
        internal HitTestInfoEx(Point pt, MonthCalendarExHitArea hitArea)
        {
            this.pt = pt;
            this.hitArea = hitArea;
        }

        internal HitTestInfoEx(Point pt, MonthCalendarExHitArea hitArea, DateTime dateTime)
        {
            this.pt = pt;
            this.hitArea = hitArea;
            this.dateTime = dateTime;
        }

        public DateTime DateTime
        {
            get
            {
                return this.dateTime;
            }
        }

        public MonthCalendarExHitArea HitArea
        {
            get
            {
                return this.hitArea;
            }
        }

        public Point Point
        {
            get
            {
                return this.pt;
            }
        }
    }
}
