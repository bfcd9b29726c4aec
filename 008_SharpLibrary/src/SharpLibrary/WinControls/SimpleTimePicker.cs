using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The time a SimpleTimePicker changed to.
	/// </summary>
	public class TimeChangeEventArgs : EventArgs
	{
		private DateTime newTime;

		public TimeChangeEventArgs(DateTime newTime)
		{
			this.newTime = newTime;
		}

		public DateTime NewTime
		{
			get { return newTime; }
		}
	}

	/// <summary>
	/// A time field edited with its spin arrows or the keyboard; ValueChange tells the new time.
	/// </summary>
	[ToolboxItem(true), DefaultEvent("ValueChange")]
	public class SimpleTimePicker : DateTimePicker
	{
		[Category("SimpleTimePicker Events"), Description("Raised when the time changes")]
		public event SimpleTimePickerValueChangedEventHandler ValueChange;

		public SimpleTimePicker()
		{
			Format = DateTimePickerFormat.Time;
			ShowUpDown = true;
			Width = 90;
		}

		protected override void OnValueChanged(EventArgs eventargs)
		{
			base.OnValueChanged(eventargs);
			if (ValueChange != null)
				ValueChange(this, new TimeChangeEventArgs(Value));
		}
	}
}
