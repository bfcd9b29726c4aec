using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    /// <summary>
    /// A Winforms Textbox capable of limiting and formatting input as an Integer
    /// </summary>
    [ToolboxItem(true), Description("A TextBoxNumericBase derived class which supports an Integer type editor")]
    public class IntegerTextBox : TextBoxNumericBase
    {
        /// <summary>
        /// Nine digits keep every possible entry inside Int32, since 999,999,999 is less than
        /// 2,147,483,647.
        /// </summary>
        private const int DEFAULT_WHOLE_DIGITS = 9;

        // Minimum and maximum values supported
        // NOTE: In Visual Studio, the property's default value should match the minimum/maximum values set below
        //       This allows the -Reset- option to work properly
        private int minimum = Int32.MinValue;
        /// <summary>
        /// These field initialisers match the DefaultValue attributes on Minimum and Maximum. If
        /// the two disagree, the designer's Reset option and the serialization output stop working
        /// correctly.
        /// </summary>
        private int maximum = Int32.MaxValue;

        /// <summary>
        /// Default Constructor for the IntegerTextBox class
        /// </summary>
        public IntegerTextBox()
        {
            InternalConstructor(DEFAULT_WHOLE_DIGITS);
        }

        /// <summary>
        /// Overloaded Constructor for the IntegerTextBox class
        /// </summary>
        /// <param name="maxWholeDigits"></param>
        public IntegerTextBox(int maxWholeDigits)
        {
            InternalConstructor(maxWholeDigits);
        }

        /// <summary>
        /// Internal Constructor for the IntegerTextBox class
        /// </summary>
        /// <param name="maxWholeDigits"></param>
        private void InternalConstructor(int maxWholeDigits)
        {
            //Make sure the default max digits is at least 1
            if (maxWholeDigits < 1) { maxWholeDigits = 1; }

            // Initialize the default max whole digits
            MaxWholeDigits = maxWholeDigits;

            // Force the max decimal places to 0
            // NOTE:  MaxDecimalPlaces is DesignerSerializationVisibilityAttribute.Hidden
            // Therefore, we need to explicitly set this value in the constructor
            maxDecimalPlaces = 0;

            // Initialize member variables
            DigitsInGroup = 0;      // 0 disables digit grouping
            Prefix = String.Empty;

            // Enable negative values by default
            AllowNegative = true;

            // Initialize the maximum & minimum
            Maximum = int.MaxValue;
            Minimum = int.MinValue;
        }

        /// <summary>
        /// Returns true if the currently displayed value falls within the minimum/maximum settings for this class
        /// </summary>
        /// <returns></returns>
        public override bool IsValidRange()
        {
            string newText = ActualNumericText;
            double value;

            // An empty box counts as 0. With a Minimum of 5, an empty box is therefore out of
            // range even though nothing has been typed.
            if (newText == String.Empty)
                value = 0;
            else
                value = Convert.ToDouble(newText);

            // The text is read as a double for the comparison. Both bounds are inclusive, so a
            // value equal to Minimum or Maximum is valid.
            return (value >= minimum && value <= maximum);
        }

        /// <summary>
        /// If the currently displayed value falls outside the minimum/maximum settings for this class, force it to within them
        /// </summary>
        protected override void AdjustWithinRange()
        {
            // Text is replaced before the numeric value is parsed. An empty box becomes a single
            // space, and a non-empty box is reformatted through UpdateText, so that
            // ActualNumericText can be read again afterwards.
            if (!IsValidRange())
            {
                if (Text == "")
                    Text = " ";
                else
                    UpdateText();

                // This is reached only when IsValidRange returned false, so an empty numeric text
                // was already treated as 0. Convert.ToInt32 throws if the text does not fit in an
                // int.
                double value = Convert.ToInt32(ActualNumericText);
                if (value < minimum)
                {
                    this.Text = minimum.ToString();
                    return;
                }
                else if (value > maximum)
                    this.Text = maximum.ToString();
            }
        }

        /// <summary>
        /// Ensures the target string falls within the allowed minimum/maximum settings
        /// </summary>
        /// <param name="target"></param>
        /// <returns></returns>
        protected override string ApplyRange(string target)
        {
            // Empty input passes through unchanged, so clearing the box is never turned into the
            // Minimum value.
            if (target == String.Empty) { return String.Empty; }

            string numericText = GetNumericText(target, true);

            // Put the value into range
            try     // Convert.ToInt32 is in a try block because the user may input too big of an integer and we don't want it to crash
            {
                // Digits that overflow Int32, such as "99999999999", make Convert.ToInt32 throw.
                // The catch then leaves numericText unclamped instead of forcing it to a bound.
                int value = Convert.ToInt32(numericText);

                // Values are clamped to the nearest bound. With Minimum = 10, "3" becomes "10",
                // and with Maximum = 50, "75" becomes "50".
                if (value < minimum)
                    numericText = minimum.ToString();
                else if (value > maximum)
                    numericText = maximum.ToString();
            }
            catch { }

            return numericText;
        }

        /// <summary>
        /// Gets or sets a minimum value allowed. This is <b><i>always</i></b> an integer.
        /// </summary>
        [Localizable(true), Category("TextBoxNumericBase Properties"), DefaultValue(Int32.MinValue), Description("Gets or sets the minimum value allowed")]
        public int Minimum
        {
            get { return this.minimum; }

            set
            {
                // A value above the current maximum is ignored without any error, so the bounds
                // can never cross. To raise both bounds, set Maximum first. To lower both, set
                // Minimum first.
                if (value != this.minimum && value >= int.MinValue && value <= this.maximum)
                {
                    this.minimum = value;
                    // The range is tightened before listeners are notified, so a PropertyChanged
                    // handler already sees the adjusted text.
                    AdjustWithinRange();
                    OnPropertyChanged(TextBoxNumericBaseProperty.Minimum);
                }
            }
        }

        /// <summary>
        /// Gets or sets a maximum value allowed. This is <b><i>always</i></b> an integer.
        /// </summary>
        [Localizable(true), Category("TextBoxNumericBase Properties"), DefaultValue(Int32.MaxValue), Description("Gets or sets the maximum value allowed")]
        public int Maximum
        {
            get { return this.maximum; }

            set
            {
                // This mirrors Minimum. A value below the current minimum is ignored, which keeps
                // minimum <= maximum at all times. The value <= int.MaxValue test always holds.
                if (value != this.maximum && value <= int.MaxValue && value >= this.minimum)
                {
                    this.maximum = value;
                    AdjustWithinRange();
                    OnPropertyChanged(TextBoxNumericBaseProperty.Maximum);
                }
            }
        }

        #region Hidden, Read-Only Properties

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Category("TextBoxNumericBase Properties"), Localizable(true), Description("Gets or sets the maximum value allowed")]
        public new int MaxDecimalPlaces
        {
            // Zero out this property for IntegerTextBox classes (meaning there are no Decimal Places)
            get
            {
                return base.MaxDecimalPlaces;
            }
        }

        #endregion

        #region Overridden Properties

        /// <summary>
        /// Gets or sets the maximum number of digits allowed left of the decimal point
        /// </summary>
        [Category("TextBoxNumericBase Properties"), Localizable(true), DefaultValue(DEFAULT_WHOLE_DIGITS), Description("The maximum number of digits allowed left of the decimal point")]
        public override int MaxWholeDigits
        {
            get
            {
                return base.MaxWholeDigits;
            }

            set
            {
                base.MaxWholeDigits = value;
            }
        }

        /// <summary>
        /// Set the mask for this Class... if MaxDecimalPlaces is greater than 0, force it to 0
        /// </summary>
        [Description("Gets or sets a mask value representative of this object's properties"), Category("TextBoxNumericBase Properties"), Localizable(true)]
        public override string Mask
        {
            get { return base.Mask; }

            set
            {
                base.Mask = value;

                // Applying a mask could give the base class decimal places. They are cleared right
                // away so that the box stays integer-only.
                if (base.MaxDecimalPlaces > 0) { base.MaxDecimalPlaces = 0; }
            }
        }

        /// <summary>
        /// When setting AutomaticDecimalPoint, leave it as false - we don't want it
        /// </summary>
        [Category("TextBoxNumericBase Properties"), Localizable(true), DefaultValue(false), Description("Gets or sets whether the value can be negative or not"), Browsable(false)]
        public override bool AutomaticDecimalPoint
        {
            get { return base.AutomaticDecimalPoint; }

            set
            {
                // An assignment of true is dropped without any error. Only false is passed to the
                // base class.
                if (value == true) {/* Do not allow this property to be set to true, because this is an integer class - no decimal places can exist */}
                else
                {
                    base.AutomaticDecimalPoint = value;
                }
            }
        }

        #endregion

        /// <summary>
        /// Gets or sets the character to use for the decimal point
        /// </summary>
        [Localizable(true), Browsable(false), Description("Gets or sets the character to use for the decimal point"), Category("TextBoxNumericBase Properties")]
        public override char DecimalPoint
        {
            get
            {
                return base.DecimalPoint;
            }

            set
            {
                // Assigning the same character again is skipped, so the base setter runs only when
                // the value actually changes.
                if (value != base.DecimalPoint)
                {
                    base.DecimalPoint = value;
                }
            }
        }
        
    }

    public class AddressChangeEventArgs
    {
        #region Instance Variable

        private int newAddress;
        private int oldAddress;
        private AddressField field;

        #endregion

        #region Class Construction

        /// <summary>
        /// This holds the values as given, with no validation. A handler receives the address
        /// before and after the change, together with the field that changed.
        /// </summary>
        public AddressChangeEventArgs( int newAddress, int oldAddress, AddressField field )
        {
            this.newAddress = newAddress;
            this.oldAddress = oldAddress;
            this.field = field;
        }

        #endregion

        #region Instance Properties

        public int NewAddress
        {
            get
            {
                return this.newAddress;
            }
        }

        public int OldAddress
        {
            get
            {
                return this.oldAddress;
            }
        }

        public AddressField Field
        {
            get
            {
                return this.field;
            }
        }

        #endregion
    }
}
