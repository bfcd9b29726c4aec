using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// DateTimePicker that is able to use a string instead of Now when the value is null. 
	/// In that case the selected time is null and the user can use the delete key to fire a ValueChange
	/// event.
	/// </summary>
	[ToolboxItem(true), DefaultEvent("ValueChange")]
	public class NullableDateTimePicker : DateTimePickerEx
	{
		/// <summary>
		/// Allow to use the Delete key to delete the date and set a NULL_DATE
		/// </summary>
		[Category("DateTimePickerEx Properties"),
		DefaultValue(true),
		Localizable(true),
		Description("Flag that the user can use the Delete key to set a NULL_DATE")]
		public bool AllowDeleteKeyToSetNullDate
		{
			get { return allowDeleteKeyToSetNullDate; }
			set
			{
				// Change only if the state of the flag has changed.
				if (allowDeleteKeyToSetNullDate != value) allowDeleteKeyToSetNullDate = value;
			}
		}

		/// <summary>
		/// Get or Set the Value of the control
		/// Enhance the base class of the control by allowing some flexibility
		/// in the type of the Value property. The base class only accepts
		/// a DateTime value, the null value or a DBNull.Value cause an ArgumentException
		/// </summary>
		[Category("DateTimePickerEx Properties"),
		Localizable(true),
		Description("It enhances the base class by allowing DateTime, null or DBNull values")]
		public new object Value
		{
			get
			{
				// return null or NULL_DATE. It's easier to manage
				if (isNull) return null;
				// A stored date equal to NULL_DATE also reads back as null, even when isNull is
				// false.
				if (base.Value == NULL_DATE) return null;
				return base.Value;
			}
			set
			{
				// Both null and DBNull.Value give the empty state. Any other value must be a
				// DateTime, or the cast throws InvalidCastException.
				if (value == null || value == DBNull.Value)
				{
					isNull = true;
					// While empty, the base control still holds NULL_DATE; the getter hides it
					// behind null.
					base.Value = NULL_DATE;
				}
				else
				{
					isNull = false;
					base.Value = (DateTime)value;
				}
			}
		}

		/// <summary>
		/// Designer support. Used in VS.NET Windows Form designer
		/// </summary>
		/// <returns></returns>
		private bool ShouldSerializeValue()
		{
			// Only serialize the value to the design-time code when the 
			// user has set the value
			return userSetTime;
		}

		/// <summary>
		/// Designer support. Used in VS.NET Windows Form designer
		/// </summary>
		private void ResetValue()
		{
			// This pseudo-event should clear the value back to the default
			Value = DateTime.Now;
			// This is cleared after Value is assigned, so that ShouldSerializeValue reports false
			// once the value is reset.
			userSetTime = false;
		}

		/// <summary>
		/// Get or set the string to represent the empty time
		/// </summary>
		[Category("DateTimePickerEx Properties"),
		Localizable(true),
		Description("The string that represent a Null date")]
		public string NullDateString
		{
			get { return nullDateStringValue; }
			set
			{
				// A null string is ignored and the previous text is kept.
				if (value != null)
				{
					nullDateStringValue = value;

					// If the time is null we need to update the Value parameter to update the Text property of the control
					if (isNull) base.Value = NULL_DATE;
				}
			}
		}
	}
}
