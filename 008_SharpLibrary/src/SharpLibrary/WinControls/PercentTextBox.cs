/*
 * Holds a percentage as a whole number such as "25" in Text and exposes it to code as a fraction,
 * so the Double, Integer and Long properties read NumericText divided by 100 and their setters
 * multiply by 100 before writing Text. Minimum and Maximum bound the typed percentage inside -100
 * to 100, and ApplyRange and AdjustWithinRange clamp text that falls outside them. Several base
 * settings are pinned: MaxWholeDigits accepts only 3 and DigitsInGroup accepts only 0. Suffix
 * reads through PercentSymbol, which falls back to the current culture's percent sign when no
 * suffix is stored.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A TextBoxNumericBase derived class which supports which supports automatic handling
	/// of percentages values
	/// </summary>
	/// <example>
	/// <code>
	/// PercentTextBox t = new PercentTextBox();
	/// MessageBox.Show(t.PercentValue.ToString());
	/// 
	/// </code>
	/// 
	/// </example>
	[ToolboxItem(true)]
	[Description("A TextBoxNumericBase derived class which supports which supports automatic handling of percentages values")]
	public class PercentTextBox : TextBoxNumericBase
	{
		/// <summary>
		/// Backing fields for Maximum and Minimum, and the bounds used by IsValidRange, ApplyRange
		/// and AdjustWithinRange.
		/// </summary>
		private double maximum = 100;
		private double minimum = -100;

		[Category("PercentTextBoxProperty Events")]
		[Description("Raised when a property on the PercentTextBoxProperty has changed")]
		public event PercentTextBoxPropertyChangedEventHandler PercentTextBoxPropertyChange;

		public PercentTextBox()
			: base()
		{
			// Three whole digits is the only value the MaxWholeDigits override accepts, which is
			// enough for 100.
			MaxWholeDigits = 3;
		}

		public override bool IsValidRange()
		{
			string numericText = this.ActualNumericText;
			double dblNumericText;

			// Empty numeric text counts as 0, so it passes with the default range but fails once
			// Minimum is raised above 0, for example to 10.
			if (numericText == string.Empty)
			{
				dblNumericText = 0;
			}
			else
			{
				dblNumericText = Convert.ToDouble(numericText);
			}

			return dblNumericText >= this.minimum && dblNumericText <= this.maximum;
		}

		protected override void AdjustWithinRange()
		{
			// Nothing changes while the value is already inside Minimum to Maximum.
			if (IsValidRange())
				return;

			if (Text == "")
			{
				Text = " ";
			}
			else
			{
				UpdateText();
			}

			// Text is clamped to the crossed bound, so with Maximum 50 a value of 80 becomes "50".
			double dblTextValue = Convert.ToDouble(ActualNumericText);

			if (dblTextValue < this.minimum)
			{
				Text = minimum.ToString();
				return;
			}
			else if (dblTextValue > this.maximum)
			{
				Text = maximum.ToString();
				return;
			}
		}

		protected override string ApplyRange(string target)
		{
			// An empty target stays empty instead of being clamped to a bound.
			if (target == string.Empty)
			{
				return string.Empty;
			}

			string numericText = GetNumericText(target, true);

			try
			{
				double dblNumericText = Convert.ToDouble(numericText);

				// Worked case with the default range: "150" parses to 150, which is above 100, so
				// "100" is returned.
				if (dblNumericText < this.minimum)
				{
					numericText = this.minimum.ToString();
				}
				else if (dblNumericText > this.maximum)
				{
					numericText = this.maximum.ToString();
				}
			}
			catch
			{
			}

			return numericText;
		}

		protected virtual void OnPropertyChanged(PercentTextBoxProperty property)
		{
			if (PercentTextBoxPropertyChange != null)
			{
				// Listeners are notified first, then Invalidate makes the control repaint.
				PercentTextBoxPropertyChange(this, property);
			}

			Invalidate();
		}

		#region protected properties

		[DescriptionAttribute("Gets or sets the character to use for the group separator")]
		[Category("TextBoxNumericBase Properties")]
		[Localizable(true)]
		[Browsable(false)]
		public override char GroupSeparator
		{
			get { return base.GroupSeparator; }
		}
		#endregion

		#region properties

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override double Double
		{
			get
			{
				try
				{
					// Text "25" reads as 0.25, and unparsable text reads as 0.
					double dblResult = Convert.ToDouble(NumericText);
					return dblResult / 100.0;
				}
				catch
				{
					return 0;
				}
			}
			set
			{
				// Assigning a fraction multiplies by 100, so Double = 0.25 writes "25" to Text.
				if (Double.ToString() != Text)
				{
					double dblResult = value;
					dblResult = dblResult * 100.0;

					Text = dblResult.ToString();
					base.OnPropertyChanged(TextBoxNumericBaseProperty.Double);
				}
			}
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override int Integer
		{
			get
			{
				try
				{
					double dblResult = Convert.ToInt32(NumericText);
					// Integer division truncates, so text "150" gives 1 and "99" gives 0.
					return ((int)dblResult) / 100;
				}
				catch
				{
					return 0;
				}
			}
			set
			{
				// Assigning multiplies by 100, e.g. Integer = 1 writes "100".
				if (Integer.ToString() != Text)
				{
					int intResult = value;
					intResult = intResult * 100;
					Text = intResult.ToString();
					OnPropertyChanged(TextBoxNumericBaseProperty.Integer);
				}
			}
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public override long Long
		{
			get
			{
				try
				{
					// The text is parsed as Int32 and then divided by 100, so "250" gives 2.
					double dblResult = Convert.ToInt32(NumericText);
					return ((long)dblResult) / 100;
				}
				catch
				{
					return 0;
				}
			}
			set
			{
				if (Long.ToString() != Text)
				{
					long longResult = value;
					longResult = longResult * 100;
					Text = longResult.ToString();
					base.OnPropertyChanged(TextBoxNumericBaseProperty.Long);
				}
			}
		}

		[Description("The actual double numeric value of the PercentTextBox control")]
		[Browsable(false)]
		[Category("TextBoxNumericBase Properties")]
		[Localizable(true)]
		public double PercentValue
		{
			get
			{
				// Reads the same fraction as Double, so text "25" gives 0.25.
				double dblResult = this.Double;
				return dblResult;
			}
			set
			{
				try
				{
					// Unlike the Double setter, the value is written to Text without scaling, so
					// PercentValue = 25 writes "25", which later reads back as 0.25.
					double dblResult = value;
					string result = dblResult.ToString();

					if (base.Text != result)
					{
						base.Text = result;
						OnPropertyChanged(PercentTextBoxProperty.PercentValue);
					}
				}
				catch (Exception)
				{
					return;
				}
			}
		}

      [Browsable(false)]
		[Category("TextBoxNumericBase Properties")]
		[Localizable(true)]
		[Description("Overridden. The PercentTextBox always have its DigitsInGroup property set to zero")]
		public override int DigitsInGroup
		{
			get { return base.DigitsInGroup; }
			set
			{
				// Any value other than 0 is ignored, which keeps digit grouping off.
				if (value == 0)
				{
					base.DigitsInGroup = value;
				}
			}
		}

		[Localizable(true)]
		[Category("TextBoxNumericBase Properties")]
		[Description("Gets or sets a mask value representative of this object's properties")]
		[Browsable(false)]
		public override string Mask
		{
			get
			{
				return base.Mask;
			}
			set
			{
				base.Mask = value;
				// The assignment goes through the base setter, so after a new mask the whole part
				// is capped at three digits.
				if (base.MaxWholeDigits > 3)
				{
					base.MaxWholeDigits = 3;
				}
			}
		}

		#region Overridden Properties

		[Localizable(true)]
		[Category("TextBoxNumericBase Properties")]
		[Browsable(false)]
		[Description("The maximum number of digits allowed left of the decimal point")]
		[DefaultValue(3)]
		public override int MaxWholeDigits
		{
			get { return base.MaxWholeDigits; }
			set
			{
				// Any value other than 3 is silently ignored.
				if (value == 3)
				{
					base.MaxWholeDigits = value;
				}
			}
		}
		#endregion Overridden Properties

		#region new properties for this class

		[Localizable(true)]
		[Category("TextBoxNumericBase Properties")]
		[DefaultValue(-100.0d)]
		[Description("Gets or sets the minimum value allowed")]
		public double Minimum
		{
			get
			{
				return minimum;
			}
			set
			{
				// A new minimum is accepted only if it differs from the current one and lies
				// between -100 and the current maximum; the current text is then clamped to the
				// new range.
				if (value != minimum && value >= -100.0 && value <= this.maximum)
				{
					minimum = value;
					AdjustWithinRange();
					base.OnPropertyChanged(TextBoxNumericBaseProperty.Minimum);
				}
			}
		}

		[Localizable(true)]
		[Category("TextBoxNumericBase Properties")]
		[DefaultValue(100.0d)]
		[Description("Gets or sets the maximum value allowed")]
		public double Maximum
		{
			get
			{
				return maximum;
			}
			set
			{
				// A new maximum is accepted only if it differs from the current one and lies
				// between the current minimum and 100; the current text is then clamped to the new
				// range.
				if (value != maximum && value <= 100.0 && value >= minimum)
				{
					maximum = value;
					AdjustWithinRange();
					base.OnPropertyChanged(TextBoxNumericBaseProperty.Maximum);
				}
			}
		}

		[Description("The Symbol used to represent the percentage")]
		[Localizable(true)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Category("TextBoxNumericBase Properties")]
		public string PercentSymbol
		{
			get
			{
				// With no stored suffix, a space plus the culture's percent sign is returned, so
				// reading PercentSymbol never gives an empty string while the base suffix is
				// empty.
				if (base.Suffix == string.Empty)
				{
					return (" " + System.Globalization.NumberFormatInfo.CurrentInfo.PercentSymbol);
				}
				else
				{
					return base.Suffix;
				}
			}
			set
			{
				if (base.Suffix != value)
				{
					base.Suffix = value;
					OnPropertyChanged(PercentTextBoxProperty.PercentSymbol);
				}
			}
		}
		/// <summary>
		/// The designer finds the ShouldSerialize and Reset methods by name; the symbol is
		/// persisted only when a suffix is actually stored.
		/// </summary>
		private bool ShouldSerializePercentSymbol()
		{
			return base.Suffix != string.Empty;
		}
		private void ResetPercentSymbol()
		{
			base.Suffix = string.Empty;
		}

		[Browsable(false)]
		[Category("TextBoxNumericBase Properties")]
		[Localizable(true)]
		[Description("Gets or sets the text to automatically insert after the number, such as a percent symbol")]
		public override string Suffix
		{
			// Reads go through PercentSymbol and get the culture fallback, while writes store the
			// raw value and raise no PercentSymbol change.
			get { return PercentSymbol; }
			set { base.Suffix = value; }
		}

		#endregion new properties for this class

		#endregion properties
	}
}
