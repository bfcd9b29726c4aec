/*
 * Draws an analog clock face for a DateTime, with optional hour ticks and two hands outlined in
 * the back colour. Every position comes from PointAt, which turns an angle clockwise from twelve
 * and a distance into a point around the centre of the control. When dragging is allowed, a left
 * press captures the mouse and each move sets the minutes from the pointer's angle. Going past
 * twelve moves the hour, and the date is kept. Value raises ValueChange only when the time
 * actually differs.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// An analog clock face showing Value with an hour and a minute hand over its background.
	/// With AllowMouseHandDragging the minute hand follows the mouse while the left button is
	/// down, carrying the hour over twelve; ValueChange tells the new time.
	/// </summary>
	[ToolboxItem(true), DefaultEvent("ValueChange")]
	public class Clock : Control
	{
		private DateTime value = DateTime.Now;
		private Color hourHandColor = SystemColors.ControlText;
		private Color minuteHandColor = SystemColors.ControlText;
		private int hourHandWidth = 3;
		private int minuteHandWidth = 2;
		private bool drawTicks = true;
		private bool drawHandsBorder = true;
		private bool allowMouseHandDragging;
		private ClockHandsShape clockHandsShape = ClockHandsShape.StraightLine;
		private bool dragging;

		[Category("Clock Events"), Description("Raised when the time of the clock changes")]
		public event TimeChangedEventHandler ValueChange;

		public Clock()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint |
				ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor, true);
			// A square size keeps the face round; on other sizes the background ellipse stretches
			// and the hands use the smaller half.
			Size = new Size(100, 100);
		}

		#region Properties
		[Category("Clock Properties"), Localizable(true)]
		public DateTime Value
		{
			get { return value; }
			set
			{
				if (this.value != value)
				{
					this.value = value;
					Invalidate();
					if (ValueChange != null)
						ValueChange(this, value);
				}
			}
		}

		[Category("Clock Properties"), Localizable(true)]
		public Color HourHandColor
		{
			get { return hourHandColor; }
			set { hourHandColor = value; Invalidate(); }
		}

		[Category("Clock Properties"), Localizable(true)]
		public Color MinuteHandColor
		{
			get { return minuteHandColor; }
			set { minuteHandColor = value; Invalidate(); }
		}

		[Category("Clock Properties"), DefaultValue(3), Localizable(true)]
		public int HourHandWidth
		{
			get { return hourHandWidth; }
			set { hourHandWidth = Math.Max(1, value); Invalidate(); }
		}

		[Category("Clock Properties"), DefaultValue(2), Localizable(true)]
		public int MinuteHandWidth
		{
			get { return minuteHandWidth; }
			set { minuteHandWidth = Math.Max(1, value); Invalidate(); }
		}

		/// <summary>
		/// Draws the twelve hour marks around the face.
		/// </summary>
		[Category("Clock Properties"), DefaultValue(true), Localizable(true)]
		public bool DrawTicks
		{
			get { return drawTicks; }
			set { drawTicks = value; Invalidate(); }
		}

		/// <summary>
		/// Outlines the hands in the back colour, so that they stand out of the background.
		/// </summary>
		[Category("Clock Properties"), DefaultValue(true), Localizable(true)]
		public bool DrawHandsBorder
		{
			get { return drawHandsBorder; }
			set { drawHandsBorder = value; Invalidate(); }
		}

		[Category("Clock Properties"), DefaultValue(false), Localizable(true)]
		public bool AllowMouseHandDragging
		{
			get { return allowMouseHandDragging; }
			set { allowMouseHandDragging = value; }
		}

		[Category("Clock Properties"), DefaultValue(ClockHandsShape.StraightLine), Localizable(true)]
		public ClockHandsShape ClockHandsShape
		{
			get { return clockHandsShape; }
			set { clockHandsShape = value; Invalidate(); }
		}
		#endregion

		#region Drawing
		protected override void OnPaint(PaintEventArgs e)
		{
			Graphics g = e.Graphics;
			g.SmoothingMode = SmoothingMode.AntiAlias;
			// With a background image the face is left undrawn, so the image shows behind the
			// ticks and hands.
			if (BackgroundImage == null)
			{
				using (Brush brush = new SolidBrush(BackColor))
					g.FillEllipse(brush, 0, 0, Width - 1, Height - 1);
				using (Pen pen = new Pen(ForeColor))
					g.DrawEllipse(pen, 0, 0, Width - 1, Height - 1);
			}

			PointF center = Center;
			float radius = Radius;
			if (drawTicks)
			{
				using (Pen pen = new Pen(ForeColor, 2))
				{
					for (int hour = 0; hour < 12; hour++)
						g.DrawLine(pen, PointAt(hour * 30, radius * 0.85f), PointAt(hour * 30, radius * 0.95f));
				}
			}

			// Both hands advance between marks: at 3:30:00 the hour hand is at 90 + 15 = 105
			// degrees and the minute hand at 180.
			float hourAngle = (value.Hour % 12) * 30 + value.Minute * 0.5f;
			float minuteAngle = value.Minute * 6 + value.Second * 0.1f;
			DrawHand(g, hourAngle, radius * 0.5f, hourHandWidth, hourHandColor);
			DrawHand(g, minuteAngle, radius * 0.8f, minuteHandWidth, minuteHandColor);
		}

		private void DrawHand(Graphics g, float angle, float length, int width, Color color)
		{
			PointF end = PointAt(angle, length);
			if (drawHandsBorder)
			{
				// A pen two pixels wider, drawn first, leaves a one-pixel outline of back colour
				// on each side of the hand.
				using (Pen border = new Pen(BackColor, width + 2))
				{
					border.StartCap = border.EndCap = LineCap.Round;
					g.DrawLine(border, Center, end);
				}
			}
			using (Pen pen = new Pen(color, width))
			{
				pen.StartCap = pen.EndCap = LineCap.Round;
				g.DrawLine(pen, Center, end);
			}
		}

		private PointF Center
		{
			get { return new PointF((Width - 1) / 2f, (Height - 1) / 2f); }
		}

		private float Radius
		{
			get { return Math.Min(Width, Height) / 2f - 1; }
		}

		/// <summary>
		/// The point at the given distance from the centre, angle degrees clockwise from twelve.
		/// </summary>
		private PointF PointAt(float angle, float distance)
		{
			// Subtracting 90 degrees puts zero at twelve. Because screen y grows downward,
			// increasing angles turn clockwise; angle 0 gives (centre x, centre y - distance).
			double radians = (angle - 90) * Math.PI / 180;
			return new PointF(Center.X + (float)(Math.Cos(radians) * distance), Center.Y + (float)(Math.Sin(radians) * distance));
		}
		#endregion

		#region Mouse
		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (allowMouseHandDragging && e.Button == MouseButtons.Left)
			{
				dragging = true;
				// Capturing the mouse keeps moves coming while the pointer is outside the control.
				Capture = true;
				MoveMinuteHand(e.Location);
			}
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (dragging)
				MoveMinuteHand(e.Location);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			// Any button release ends the drag.
			dragging = false;
			Capture = false;
		}

		/// <summary>
		/// Sets the minutes to where the point lies on the face; passing twelve forward or back
		/// moves the hour with it.
		/// </summary>
		private void MoveMinuteHand(Point pt)
		{
			// Atan2 measures from three o'clock in -180 to 180 degrees; adding 90 measures from
			// twelve. Points up and to the left come out negative, so a point at 45 degrees
			// up-left gives -45 and becomes 315, minute 52.
			double angle = Math.Atan2(pt.Y - Center.Y, pt.X - Center.X) * 180 / Math.PI + 90;
			if (angle < 0)
				angle += 360;
			int minute = (int)(angle / 6) % 60;
			// Seconds are dropped; the hour is kept and only the minutes are replaced.
			DateTime time = value.Date.AddHours(value.Hour).AddMinutes(minute);
			// Moving from minute 50 to minute 5 is taken as passing twelve forward and adds an
			// hour; the opposite move takes one away.
			if (value.Minute >= 45 && minute < 15)
				time = time.AddHours(1);
			else if (value.Minute < 15 && minute >= 45)
				time = time.AddHours(-1);
			// Crossing midnight keeps the date, so 23:55 dragged past twelve becomes 00:05 of the
			// same day.
			if (time.Date != value.Date)
				time = value.Date.Add(time.TimeOfDay);
			Value = time;
		}
		#endregion
	}
}
