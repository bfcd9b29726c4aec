using System;
using System.ComponentModel;
using System.Globalization;
using System.Text;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The base of the numeric text boxes. It takes only what makes a number of at most
	/// MaxWholeDigits whole digits and MaxDecimalPlaces decimals (a negative one if AllowNegative),
	/// and shows it as Prefix, the whole digits in groups of DigitsInGroup split by GroupSeparator,
	/// DecimalPoint and the decimals, then Suffix. NumericText is the number without the
	/// decoration, ActualNumericText the same with the culture's decimal separator, as the
	/// framework parses it. When the box loses the focus its LostFocusActions pad or trim the
	/// zeros and the number is brought into the derived box's range.
	/// </summary>
	[Designer("SharpLibrary.Designers.TextBoxNumericBaseDesigner")]
	public class TextBoxNumericBase : TextBoxEx
	{
		private const char NEGATIVE_SIGN = '-';

		#region Events
		[Category("TextBoxNumericBase Events"), Description("Raised when a TextBoxNumericBaseProperty changes")]
		public event TextBoxNumericBasePropertyChangedEventHandler TextBoxNumericBasePropertyChange;
		#endregion

		#region Variables
		protected int maxWholeDigits = 9;
		protected int maxDecimalPlaces = 2;
		private int digitsInGroup;
		private char decimalPoint = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator[0];
		private char groupSeparator = NumberFormatInfo.CurrentInfo.NumberGroupSeparator[0];
		private bool allowNegative = true;
		private bool automaticDecimalPoint;
		private string prefix = string.Empty;
		private string suffix = string.Empty;
		private LostFocusActions lostFocusActions = LostFocusActions.None;
		private bool updatingText;
		#endregion

		#region Properties
		[Category("TextBoxNumericBase Properties"), Localizable(true), Description("The maximum number of digits allowed left of the decimal point")]
		public virtual int MaxWholeDigits
		{
			get { return maxWholeDigits; }
			set
			{
				if (maxWholeDigits != value && value >= 1)
				{
					maxWholeDigits = value;
					UpdateText();
					OnPropertyChanged(TextBoxNumericBaseProperty.MaxWholeDigits);
				}
			}
		}

		[Category("TextBoxNumericBase Properties"), Localizable(true), Description("The maximum number of digits allowed right of the decimal point")]
		public virtual int MaxDecimalPlaces
		{
			get { return maxDecimalPlaces; }
			set
			{
				if (maxDecimalPlaces != value && value >= 0)
				{
					maxDecimalPlaces = value;
					UpdateText();
					OnPropertyChanged(TextBoxNumericBaseProperty.MaxDecimalPlaces);
				}
			}
		}
		protected virtual bool ShouldSerializeMaxDecimalPlaces()
		{
			return maxDecimalPlaces != 2;
		}
		protected virtual void ResetMaxDecimalPlaces()
		{
			MaxDecimalPlaces = 2;
		}

		/// <summary>
		/// The number of whole digits between group separators; 0 puts in none.
		/// </summary>
		[Category("TextBoxNumericBase Properties"), Localizable(true), Description("The number of digits to place in each group to the left of the decimal point")]
		public virtual int DigitsInGroup
		{
			get { return digitsInGroup; }
			set
			{
				if (digitsInGroup != value && value >= 0)
				{
					digitsInGroup = value;
					UpdateText();
					OnPropertyChanged(TextBoxNumericBaseProperty.DigitsInGroup);
				}
			}
		}
		protected virtual bool ShouldSerializeDigitsInGroup()
		{
			return digitsInGroup != 0;
		}
		protected virtual void ResetDigitsInGroup()
		{
			DigitsInGroup = 0;
		}

		[Category("TextBoxNumericBase Properties"), Localizable(true), Description("Gets or sets the character to use for the decimal point")]
		public virtual char DecimalPoint
		{
			get { return decimalPoint; }
			set
			{
				if (decimalPoint != value)
				{
					string numericText = NumericText.Replace(decimalPoint, value);
					decimalPoint = value;
					Text = numericText;
					OnPropertyChanged(TextBoxNumericBaseProperty.DecimalPoint);
				}
			}
		}

		[Category("TextBoxNumericBase Properties"), Localizable(true), Description("Gets or sets the character to use for the group separator")]
		public virtual char GroupSeparator
		{
			get { return groupSeparator; }
			set
			{
				if (groupSeparator != value)
				{
					string numericText = NumericText;
					groupSeparator = value;
					Text = numericText;
					OnPropertyChanged(TextBoxNumericBaseProperty.GroupSeparator);
				}
			}
		}

		[Category("TextBoxNumericBase Properties"), Localizable(true), DefaultValue(true), Description("Gets or sets whether the value can be negative or not")]
		public bool AllowNegative
		{
			get { return allowNegative; }
			set
			{
				if (allowNegative != value)
				{
					allowNegative = value;
					UpdateText();
					OnPropertyChanged(TextBoxNumericBaseProperty.AllowNegative);
				}
			}
		}

		/// <summary>
		/// When set, typed digits fill the number from the right and the decimal point stays
		/// before the last MaxDecimalPlaces of them.
		/// </summary>
		[Category("TextBoxNumericBase Properties"), Localizable(true), DefaultValue(false), Description("Gets or sets whether the decimal point is placed automatically")]
		public virtual bool AutomaticDecimalPoint
		{
			get { return automaticDecimalPoint; }
			set
			{
				if (automaticDecimalPoint != value)
				{
					automaticDecimalPoint = value;
					UpdateText();
					OnPropertyChanged(TextBoxNumericBaseProperty.AutomaticDecimalPoint);
				}
			}
		}

		[Category("TextBoxNumericBase Properties"), Localizable(true), Description("Gets or sets the text to automatically insert in front of the number, such as a currency symbol")]
		public virtual string Prefix
		{
			get { return prefix; }
			set { SetDecoration(ref prefix, value, TextBoxNumericBaseProperty.Prefix); }
		}

		[Category("TextBoxNumericBase Properties"), Localizable(true), Description("Gets or sets the text to automatically insert after the number, such as a percent symbol")]
		public virtual string Suffix
		{
			get { return suffix; }
			set { SetDecoration(ref suffix, value, TextBoxNumericBaseProperty.Suffix); }
		}

		[Category("TextBoxNumericBase Properties"), Localizable(true), Description("The LostFocusActions that will taken when a TextBoxNumericBase derived class loses focus")]
		public virtual LostFocusActions LostFocusActions
		{
			get { return lostFocusActions; }
			set
			{
				if (lostFocusActions != value)
				{
					lostFocusActions = value;
					OnPropertyChanged(TextBoxNumericBaseProperty.LostFocusActions);
				}
			}
		}
		protected virtual bool ShouldSerializeLostFocusActions()
		{
			return lostFocusActions != LostFocusActions.None;
		}
		protected virtual void ResetLostFocusActions()
		{
			LostFocusActions = LostFocusActions.None;
		}

		/// <summary>
		/// The number's shape as '#' for each digit, with GroupSeparator and DecimalPoint where
		/// they go, such as "##,###.##". Setting it sets MaxWholeDigits, MaxDecimalPlaces and
		/// DigitsInGroup.
		/// </summary>
		[Category("TextBoxNumericBase Properties"), Localizable(true), Description("Gets or sets a mask value representative of this object's properties")]
		public virtual string Mask
		{
			get
			{
				string mask = Group(new string('#', MaxWholeDigits));
				if (MaxDecimalPlaces > 0)
					mask += DecimalPoint + new string('#', MaxDecimalPlaces);
				return mask;
			}
			set
			{
				if (value == null)
					return;
				int point = value.IndexOf(decimalPoint);
				string whole = point < 0 ? value : value.Substring(0, point);
				string decimals = point < 0 ? string.Empty : value.Substring(point + 1);
				int lastSeparator = whole.LastIndexOf(groupSeparator);

				MaxWholeDigits = Math.Max(1, CountDigitPlaces(whole));
				MaxDecimalPlaces = CountDigitPlaces(decimals);
				DigitsInGroup = lastSeparator < 0 ? 0 : CountDigitPlaces(whole.Substring(lastSeparator + 1));
			}
		}

		/// <summary>
		/// The number as typed, without prefix, suffix and group separators.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public string NumericText
		{
			get { return GetNumericText(Text, false); }
			set
			{
				Text = value;
				OnPropertyChanged(TextBoxNumericBaseProperty.NumericText);
			}
		}

		/// <summary>
		/// The number with the culture's decimal separator, as Convert parses it; empty when the
		/// box holds no number.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public string ActualNumericText
		{
			get { return GetNumericText(Text, true); }
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual double Double
		{
			get
			{
				try { return Convert.ToDouble(ActualNumericText); }
				catch { return 0; }
			}
			set
			{
				Text = value.ToString();
				OnPropertyChanged(TextBoxNumericBaseProperty.Double);
			}
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual int Integer
		{
			get
			{
				try { return (int)Convert.ToDouble(ActualNumericText); }
				catch { return 0; }
			}
			set
			{
				Text = value.ToString();
				OnPropertyChanged(TextBoxNumericBaseProperty.Integer);
			}
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual long Long
		{
			get
			{
				try { return (long)Convert.ToDouble(ActualNumericText); }
				catch { return 0; }
			}
			set
			{
				Text = value.ToString();
				OnPropertyChanged(TextBoxNumericBaseProperty.Long);
			}
		}
		#endregion

		#region Range
		/// <summary>
		/// Whether the number lies in the derived box's range; the base has none.
		/// </summary>
		public virtual bool IsValidRange()
		{
			return true;
		}

		/// <summary>
		/// Brings the shown number into the derived box's range.
		/// </summary>
		protected virtual void AdjustWithinRange()
		{
		}

		/// <summary>
		/// The number of target as ActualNumericText gives it, brought into the derived box's
		/// range.
		/// </summary>
		protected virtual string ApplyRange(string target)
		{
			return GetNumericText(target, true);
		}
		#endregion

		#region Overrides
		/// <summary>
		/// A typed character is taken only when the text it makes still holds a number the box
		/// allows.
		/// </summary>
		protected override void OnKeyPress(KeyPressEventArgs e)
		{
			base.OnKeyPress(e);
			if (e.Handled || ReadOnly || char.IsControl(e.KeyChar))
				return;

			string text = Text;
			int start = Math.Min(SelectionStart, text.Length);
			int length = Math.Min(SelectionLength, text.Length - start);
			string newText = text.Substring(0, start) + e.KeyChar + text.Substring(start + length);
			e.Handled = !IsAllowedText(newText);
		}

		/// <summary>
		/// Every change of the text is shown formatted; TextChanged is raised once, for the
		/// formatted text.
		/// </summary>
		protected override void OnTextChanged(EventArgs e)
		{
			if (updatingText || !UpdateText())
				base.OnTextChanged(e);
		}

		protected override void OnLostFocus(EventArgs e)
		{
			ApplyLostFocusActions();
			base.OnLostFocus(e);
		}

		protected virtual void OnPropertyChanged(TextBoxNumericBaseProperty property)
		{
			if (TextBoxNumericBasePropertyChange != null)
				TextBoxNumericBasePropertyChange(this, property);
			Invalidate();
		}
		#endregion

		#region Numeric text
		/// <summary>
		/// The number text holds: its digits, its first decimal point and a leading negative
		/// sign, without Prefix, Suffix or group separators. With realNumeric the decimal point is
		/// the culture's and the text is one Convert parses ("" when there is no digit).
		/// </summary>
		protected string GetNumericText(string text, bool realNumeric)
		{
			string body = StripDecoration(text);
			StringBuilder digits = new StringBuilder();
			bool negative = false;
			bool point = false;
			foreach (char c in body)
			{
				if (c >= '0' && c <= '9')
					digits.Append(c);
				else if (c == DecimalPoint && !point && MaxDecimalPlaces > 0)
				{
					point = true;
					digits.Append(DecimalPoint);
				}
				else if (c == NEGATIVE_SIGN && allowNegative && digits.Length == 0)
					negative = true;
			}

			string number = digits.ToString();
			if (realNumeric)
			{
				number = number.TrimEnd(DecimalPoint);
				if (number.Length == 0)
					return string.Empty;
				if (number[0] == DecimalPoint)
					number = "0" + number;
				number = number.Replace(DecimalPoint.ToString(), NumberFormatInfo.CurrentInfo.NumberDecimalSeparator);
			}
			return negative ? NEGATIVE_SIGN + number : number;
		}

		/// <summary>
		/// Shows the text formatted: Prefix, grouped whole digits, decimals, Suffix. Returns
		/// whether the text changed; the caret keeps its place among the digits.
		/// </summary>
		protected bool UpdateText()
		{
			if (updatingText)
				return false;

			string text = Text;
			string formatted = Format(text);
			if (formatted == text)
				return false;

			int caret = CountNumberChars(text.Substring(0, Math.Min(SelectionStart, text.Length)));
			updatingText = true;
			try
			{
				Text = formatted;
			}
			finally
			{
				updatingText = false;
			}
			SelectionStart = AutomaticDecimalPoint ? formatted.Length - Suffix.Length : CaretPosition(formatted, caret);
			return true;
		}

		/// <summary>
		/// An empty text stays empty; a text with no number in it shows 0.
		/// </summary>
		private string Format(string text)
		{
			if (text.Length == 0)
				return text;

			string number = GetNumericText(text, false);
			if (number.Length == 0 && StripDecoration(text).Length == 0)
				return string.Empty;

			bool negative = number.Length > 0 && number[0] == NEGATIVE_SIGN;
			if (negative)
				number = number.Substring(1);
			if (number.Length == 0 && !negative)
				number = "0";

			string whole = number;
			string decimals = null;
			if (AutomaticDecimalPoint && MaxDecimalPlaces > 0)
			{
				string digitsOnly = number.Replace(DecimalPoint.ToString(), "").TrimStart('0');
				if (digitsOnly.Length > 0)
				{
					digitsOnly = digitsOnly.PadLeft(MaxDecimalPlaces + 1, '0');
					whole = digitsOnly.Substring(0, digitsOnly.Length - MaxDecimalPlaces);
					decimals = digitsOnly.Substring(whole.Length);
				}
			}
			else
			{
				int point = number.IndexOf(DecimalPoint);
				if (point >= 0)
				{
					whole = number.Substring(0, point);
					decimals = number.Substring(point + 1);
					if (decimals.Length > MaxDecimalPlaces)
						decimals = decimals.Substring(0, MaxDecimalPlaces);
				}
			}
			return Compose(negative, whole, decimals);
		}

		private string Compose(bool negative, string whole, string decimals)
		{
			string result = Prefix + (negative ? NEGATIVE_SIGN.ToString() : string.Empty) + Group(whole);
			if (decimals != null)
				result += DecimalPoint + decimals;
			return result + Suffix;
		}

		private string Group(string whole)
		{
			if (DigitsInGroup <= 0 || whole.Length <= DigitsInGroup)
				return whole;
			StringBuilder grouped = new StringBuilder();
			for (int i = 0; i < whole.Length; i++)
			{
				if (i > 0 && (whole.Length - i) % DigitsInGroup == 0)
					grouped.Append(GroupSeparator);
				grouped.Append(whole[i]);
			}
			return grouped.ToString();
		}

		/// <summary>
		/// Whether text holds a number the box allows: the sign where it may be, no more whole
		/// digits or decimals than allowed, a decimal point only with decimals.
		/// </summary>
		private bool IsAllowedText(string text)
		{
			string body = StripDecoration(text).Replace(GroupSeparator.ToString(), "");
			int whole = 0;
			int decimals = -1;
			for (int i = 0; i < body.Length; i++)
			{
				char c = body[i];
				if (c >= '0' && c <= '9')
				{
					if (decimals >= 0)
						decimals++;
					else
						whole++;
				}
				else if (c == DecimalPoint && AutomaticDecimalPoint)
					continue;
				else if (c == DecimalPoint && decimals < 0 && MaxDecimalPlaces > 0)
					decimals = 0;
				else if (!(c == NEGATIVE_SIGN && allowNegative && i == 0))
					return false;
			}
			if (AutomaticDecimalPoint)
				return whole <= MaxWholeDigits + MaxDecimalPlaces;
			return whole <= MaxWholeDigits && decimals <= MaxDecimalPlaces;
		}

		private string StripDecoration(string text)
		{
			if (Prefix.Length > 0 && text.StartsWith(Prefix))
				text = text.Substring(Prefix.Length);
			if (Suffix.Length > 0 && text.EndsWith(Suffix))
				text = text.Substring(0, text.Length - Suffix.Length);
			return text;
		}

		private int CountNumberChars(string text)
		{
			int count = 0;
			foreach (char c in StripDecoration(text))
			{
				if ((c >= '0' && c <= '9') || c == DecimalPoint || c == NEGATIVE_SIGN)
					count++;
			}
			return count;
		}

		/// <summary>
		/// The position in formatted text that follows its first count number characters.
		/// </summary>
		private int CaretPosition(string formatted, int count)
		{
			int position = Math.Min(Prefix.Length, formatted.Length);
			while (count > 0 && position < formatted.Length - Suffix.Length)
			{
				char c = formatted[position++];
				if ((c >= '0' && c <= '9') || c == DecimalPoint || c == NEGATIVE_SIGN)
					count--;
			}
			return position;
		}

		private static int CountDigitPlaces(string mask)
		{
			int count = 0;
			foreach (char c in mask)
			{
				if (c == '#' || c == '0' || c == '9')
					count++;
			}
			return count;
		}
		#endregion

		#region Lost focus
		/// <summary>
		/// Pads or trims the zeros as LostFocusActions asks, over the number brought into range.
		/// </summary>
		private void ApplyLostFocusActions()
		{
			string number = GetNumericText(Text, false);
			if (number.Length == 0 && ((LostFocusActions & LostFocusActions.NoZerosPaddingIfEmpty) != 0 || LostFocusActions == LostFocusActions.None))
				return;

			number = ApplyRange(Text);
			string cultureSeparator = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator;
			if (cultureSeparator != DecimalPoint.ToString())
				number = number.Replace(cultureSeparator, DecimalPoint.ToString());

			bool negative = number.Length > 0 && number[0] == NEGATIVE_SIGN;
			if (negative)
				number = number.Substring(1);
			int point = number.IndexOf(DecimalPoint);
			string whole = point < 0 ? number : number.Substring(0, point);
			string decimals = point < 0 ? null : number.Substring(point + 1);

			if ((LostFocusActions & LostFocusActions.RemoveExtraLeadingZeros) != 0 && whole.Length > 1)
			{
				whole = whole.TrimStart('0');
				if (whole.Length == 0)
					whole = "0";
			}
			if ((LostFocusActions & LostFocusActions.ZerosPaddingBeforeDecimal) != 0)
				whole = whole.PadLeft(MaxWholeDigits, '0');
			if ((LostFocusActions & LostFocusActions.ZerosPaddingAfterDecimal) != 0 && MaxDecimalPlaces > 0)
				decimals = (decimals == null ? string.Empty : decimals).PadRight(MaxDecimalPlaces, '0');
			if (whole.Length == 0)
				whole = "0";

			Text = Compose(negative, whole, decimals);
			if (!IsValidRange())
				AdjustWithinRange();
		}
		#endregion

		private void SetDecoration(ref string field, string value, TextBoxNumericBaseProperty property)
		{
			if (value == null)
				value = string.Empty;
			if (field != value)
			{
				string numericText = NumericText;
				field = value;
				Text = numericText;
				OnPropertyChanged(property);
			}
		}
	}
}
