using System;

namespace SharpLibrary.WinControls
{
    [System.ComponentModel.Description("A TextBoxNumericBase derived class which supports an Double type editor")]
    [System.ComponentModel.ToolboxItem(true)]
    public class DoubleTextBox : TextBoxNumericBase
    {
        /// <summary>
        /// Constructor. Creates a new instance of the DoubleTextBox class. 
        /// </summary>
        public DoubleTextBox() 
        {
            // Nine whole digits is the default limit when no count is given.
            InternalConstructor(9);
        }

        /// <summary>
        /// Constructor. Creates a new instance of the DoubleTextBox class with the specified 
        /// maximum of whole digits. 
        /// </summary>
        /// <param name="maxWholeDigits">The maximum of whole digits to allow, pass an 
        /// integer greater than or equal to 1.</param>
        public DoubleTextBox(int maxWholeDigits) 
        {
            InternalConstructor(maxWholeDigits);
        }

        private void InternalConstructor(int maxWholeDigits) 
        {
            if (maxWholeDigits < 1) 
            {
                // Values below one are raised to one, so at least one whole digit is always
                // allowed.
                maxWholeDigits = 1;
            }
            MaxWholeDigits = maxWholeDigits;
            // Zero digits per group means no group separators are inserted.
            DigitsInGroup = 0;
            Prefix = string.Empty;
            AllowNegative = true;
        }										
    }
}
