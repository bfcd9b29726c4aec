using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A DateTimePicker that can hold no date. While it holds none (isNull) it keeps NULL_DATE
	/// as its value and shows nullDateStringValue in its place; the Delete key empties it when
	/// allowDeleteKeyToSetNullDate is set, and choosing a date fills it again. ValueChange tells
	/// either change.
	/// </summary>
	[ToolboxItem(true), DefaultEvent("ValueChange")]
	public class DateTimePickerEx : DateTimePicker
	{
		/// <summary>
		/// The value the picker keeps while it holds no date.
		/// </summary>
		protected static readonly DateTime NULL_DATE = DateTimePicker.MinimumDateTime;

		protected bool allowDeleteKeyToSetNullDate = true;

		/// <summary>
		/// Set once the value has been given by the user or the program, so that the designer
		/// writes it out.
		/// </summary>
		protected bool userSetTime;

		private bool nullDate;
		private string nullDateString = string.Empty;
		private DateTimePickerFormat format = DateTimePickerFormat.Long;
		private string customFormat;

		[Category("DateTimePickerEx Events"), Description("Raised when a date is chosen or the date is cleared")]
		public event EventHandler ValueChange;

		/// <summary>
		/// True while the picker holds no date; it then shows nullDateStringValue.
		/// </summary>
		protected bool isNull
		{
			get { return nullDate; }
			set
			{
				nullDate = value;
				ApplyFormat();
			}
		}

		/// <summary>
		/// The text shown while the picker holds no date.
		/// </summary>
		protected string nullDateStringValue
		{
			get { return nullDateString; }
			set
			{
				nullDateString = value;
				ApplyFormat();
			}
		}

		/// <summary>
		/// The format of the date, kept while the null text is shown.
		/// </summary>
		[Category("DateTimePickerEx Properties"), DefaultValue(DateTimePickerFormat.Long), Localizable(true)]
		public new DateTimePickerFormat Format
		{
			get { return format; }
			set
			{
				format = value;
				ApplyFormat();
			}
		}

		[Category("DateTimePickerEx Properties"), DefaultValue(null), Localizable(true)]
		public new string CustomFormat
		{
			get { return customFormat; }
			set
			{
				customFormat = value;
				ApplyFormat();
			}
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			if (e.KeyCode == Keys.Delete && allowDeleteKeyToSetNullDate)
			{
				e.Handled = true;
				if (!nullDate)
				{
					isNull = true;
					Value = NULL_DATE;
					OnValueChange();
				}
				return;
			}
			base.OnKeyDown(e);
		}

		/// <summary>
		/// A date other than NULL_DATE fills the picker again.
		/// </summary>
		protected override void OnValueChanged(EventArgs eventargs)
		{
			base.OnValueChanged(eventargs);
			if (Value != NULL_DATE)
			{
				userSetTime = true;
				if (nullDate)
					isNull = false;
				OnValueChange();
			}
		}

		protected virtual void OnValueChange()
		{
			if (ValueChange != null)
				ValueChange(this, EventArgs.Empty);
		}

		/// <summary>
		/// Shows the null text as a quoted custom format while there is no date, else the
		/// format given.
		/// </summary>
		private void ApplyFormat()
		{
			if (nullDate)
			{
				base.CustomFormat = "'" + nullDateString.Replace("'", "''") + "'";
				base.Format = DateTimePickerFormat.Custom;
			}
			else
			{
				base.CustomFormat = customFormat;
				base.Format = format;
			}
		}
	}
}
