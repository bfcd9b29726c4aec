/*
 * A text box that takes decimal amounts formatted with the current culture's currency settings and
 * keeps them between a Minimum and a Maximum. The constructor widens the bounds to the full
 * Decimal range, then copies grouping, decimal digits, separators and, for some patterns, a
 * currency prefix from NumberFormatInfo.CurrentInfo. IsValidRange, AdjustWithinRange and
 * ApplyRange read numbers through the base class's numeric-text helpers and clamp them to the
 * bounds. Changing either bound re-clamps the current text and raises a property change. The
 * ShouldSerialize/Reset pairs compare against the same culture-derived defaults, so the designer
 * saves only values that differ from them.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Xml.Serialization;
using System.Globalization;

namespace SharpLibrary.WinControls
{
    [ToolboxItem(true),
     Description("A TextBoxNumericBase derived class which supports a Currency type editor")]

    public class CurrencyTextBox : TextBoxNumericBase
    {
        private Decimal minimum;
        private Decimal maximum;

        public CurrencyTextBox()
        {
            // Starting at the full Decimal range means no entered value is clamped until Minimum
            // or Maximum is narrowed.
            this.minimum = Decimal.MinValue;
            this.maximum = Decimal.MaxValue;

            this.InternalConstructor();
        }

        private void InternalConstructor()
        {
            base.LostFocusActions = LostFocusActions.ZerosPaddingAfterDecimal
                | LostFocusActions.NoZerosPaddingIfEmpty
                | LostFocusActions.RemoveExtraLeadingZeros;

            // Only the first group size is used, for example 3 for amounts shown as 1,234,567.
            // Only the first character of each separator string is kept, so a separator of several
            // characters is cut to one.
            this.DigitsInGroup = NumberFormatInfo.CurrentInfo.CurrencyGroupSizes[0];
            this.MaxDecimalPlaces = NumberFormatInfo.CurrentInfo.CurrencyDecimalDigits;
            this.DecimalPoint = NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator[0];
            this.GroupSeparator = NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator[0];
            this.AllowNegative = true;

            // Only patterns 0 and 2 set a prefix, giving "$" or "$ " for a dollar culture. Pattern
            // 1 and any other value leave Prefix at the base class's value, and no suffix is added
            // for the symbol-after-number patterns.
            switch (NumberFormatInfo.CurrentInfo.CurrencyPositivePattern)
            {
                case 0:    //$n 
                    this.Prefix =
                        NumberFormatInfo.CurrentInfo.CurrencySymbol;
                    break;
                case 1:     //n$
                    break;
                case 2:    //$ n 
                    this.Prefix =
                        NumberFormatInfo.CurrentInfo.CurrencySymbol
                        + ' ';
                    break;
            }
        }

        public override bool IsValidRange()
        {
            // Empty text counts as zero, so an empty box is valid only when 0 lies within the
            // bounds. For example, with Minimum 5 an empty box is out of range.
            string s = this.ActualNumericText;
            Decimal d;

            if (s == String.Empty)
                d = 0;
            else
                d = Convert.ToDecimal(s);

            return d >= this.minimum && d <= this.maximum;
        }

        protected override void AdjustWithinRange()
        {
            if (this.IsValidRange())
                return;

            // Empty text is replaced by a single space and other text is passed through UpdateText
            // before the numeric text is parsed again.
            if (this.Text == "")
                this.Text = " ";
            else
                this.UpdateText();

            Decimal d = Convert.ToDecimal(this.ActualNumericText);

            // The bound is written with Decimal.ToString in the current culture. For example, with
            // Maximum 100 and the text 250, Text becomes "100".
            if (d < minimum)
            {
                this.Text = minimum.ToString();
            }
            else if (d > maximum)
            {
                this.Text = maximum.ToString();
            }
        }

        /// <summary>
        /// Clamps candidate text without touching Text: it extracts the numeric part with
        /// GetNumericText and replaces it with a bound when the value is outside the range. For
        /// example, 1500 with Maximum 1000 yields "1000". If the text cannot be converted, the
        /// exception is swallowed and the extracted text is returned unclamped.
        /// </summary>
        protected override string ApplyRange(string target)
        {
            if (target == String.Empty) return String.Empty;

            string newText = this.GetNumericText(target, true);

            try
            {
                Decimal d = Convert.ToDecimal(newText);

                if (d < this.minimum)
                {
                    newText = minimum.ToString();
                }
                else if (d > this.maximum)
                {
                    newText = maximum.ToString();
                }
            }
            catch { }

            return newText;
        }


        #region SharpEdit Design Time Functions

        #region MaxDecimalPlaces

        [Description("The maximum number of digits allowed right of the decimal point"),
        Category("TextBoxNumericBase Properties"),
        Localizable(true)]

        public override int MaxDecimalPlaces
        {
            get
            { return base.MaxDecimalPlaces; }

            set
            { base.MaxDecimalPlaces = value; }
        }

        /// <summary>
        /// The default is the culture's currency decimal digits, the same value that
        /// InternalConstructor sets and ResetMaxDecimalPlaces restores.
        /// </summary>
        protected override bool ShouldSerializeMaxDecimalPlaces()
        {
            return this.MaxDecimalPlaces != NumberFormatInfo.CurrentInfo.CurrencyDecimalDigits;
        }

        protected override void ResetMaxDecimalPlaces()
        {
            this.MaxDecimalPlaces = NumberFormatInfo.CurrentInfo.CurrencyDecimalDigits;
        }

        #endregion


        #region DigitsInGroup

        [Description("The number of digits to place in each group to the left of the decimal point"),
        Category("TextBoxNumericBase Properties"),
        Localizable(true)]

        public override int DigitsInGroup
        {
            get
            {
                return base.DigitsInGroup;
            }

            set
            {
                base.DigitsInGroup = value;
            }
        }

        /// <summary>
        /// Compared against the culture's first currency group size, matching the value used in
        /// InternalConstructor and ResetDigitsInGroup.
        /// </summary>
        protected override bool ShouldSerializeDigitsInGroup()
        {
            return this.DigitsInGroup !=
                NumberFormatInfo.CurrentInfo.CurrencyGroupSizes[0];
        }

        protected override void ResetDigitsInGroup()
        {
            this.DigitsInGroup =
                NumberFormatInfo.CurrentInfo.CurrencyGroupSizes[0];
        }

        #endregion


        #region Prefix

        /// <summary>
        /// Hidden from the property grid, and this override declares only a getter. The value comes
        /// from the culture pattern applied in InternalConstructor.
        /// </summary>
        [Localizable(true),
        Browsable(false),
        Category("TextBoxNumericBase Properties"),
        Description("Gets the currency symbol to insert in from of the number")]

        public override string Prefix
        {
            get
            {
                return base.Prefix;
            }
        }

        #endregion


        #region LostFocusActions

        [Description("The LostFocusActions that will taken when a TextBoxNumericBase derived class loses focus"),
        Localizable(true),
        Category("TextBoxNumericBase Properties")]

        public override LostFocusActions LostFocusActions
        {
            get
            {
                return base.LostFocusActions;
            }

            set
            {
                base.LostFocusActions = value;
            }
        }

        protected override bool ShouldSerializeLostFocusActions()
        {
            // This flag combination must match the one set in InternalConstructor and
            // ResetLostFocusActions, or the designer would save a default value as a change.
            return this.LostFocusActions != (LostFocusActions.ZerosPaddingAfterDecimal
                | LostFocusActions.NoZerosPaddingIfEmpty
                | LostFocusActions.RemoveExtraLeadingZeros);
        }

        protected override void ResetLostFocusActions()
        {
            base.LostFocusActions = LostFocusActions.ZerosPaddingAfterDecimal
                | LostFocusActions.NoZerosPaddingIfEmpty
                | LostFocusActions.RemoveExtraLeadingZeros;

        }

        #endregion


        #region Minimum

        [Description("Gets or sets the minimum value allowed"),
        Category("TextBoxNumericBase Properties"),
        Localizable(true)]
        public Decimal Minimum
        {
            get
            {
                return this.minimum;
            }
            set
            {
                // A value equal to the current one or greater than Maximum is ignored without any
                // error. For example, with Maximum 50, setting 60 leaves Minimum unchanged. An
                // accepted value re-clamps the existing text before the change is announced.
                if (value != this.minimum &&
                value >= Decimal.MinValue && value <= this.maximum)
                {
                    this.minimum = value;

                    this.AdjustWithinRange();

                    this.OnPropertyChanged(TextBoxNumericBaseProperty.Minimum);
                }
            }
        }

        /// <summary>
        /// Private ShouldSerialize and Reset methods are found by the WinForms designer through
        /// their naming convention.
        /// </summary>
        private bool ShouldSerializeMinimum()
        {
            return this.minimum != Decimal.MinValue;
        }

        private void ResetMinimum()
        {
            this.Minimum = Decimal.MinValue;
        }

        #endregion


        #region Maximum

        [Description("Gets or sets the maximum value allowed"),
        Localizable(true),
        Category("TextBoxNumericBase Properties")]

        public Decimal Maximum
        {
            get
            {
                return this.maximum;
            }
            set
            {
                // This mirrors Minimum: a value below Minimum is ignored without any error, and an
                // accepted value re-clamps the text before the property change is raised.
                if (value != this.maximum &&
                value <= Decimal.MaxValue && value >= this.minimum)
                {
                    this.maximum = value;

                    this.AdjustWithinRange();

                    this.OnPropertyChanged(TextBoxNumericBaseProperty.Maximum);
                }
            }
        }

        private bool ShouldSerializeMaximum()
        {
            return this.maximum != Decimal.MaxValue;
        }

        private void ResetMaximum()
        {
            this.Maximum = Decimal.MaxValue;
        }

        #endregion



        #endregion
    }
}
