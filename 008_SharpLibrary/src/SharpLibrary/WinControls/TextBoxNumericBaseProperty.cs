using System;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Double, Integer and Long name the typed value accessors, each raising its own notification.
  /// </summary>
  public enum TextBoxNumericBaseProperty
  {
    MaxWholeDigits,
    MaxDecimalPlaces,
    NumericText,
    FormattedText,
    Double,
    Integer,
    Long,
    AllowNegative,
    DigitsInGroup,
    DecimalPoint,
    GroupSeparator,
    NegativeSign,
    Prefix,
    Suffix,
    Minimum,
    Maximum,
    AutomaticDecimalPoint,
    LostFocusActions,
    NegativeNumberColor,
    PositiveNumberColor,
    /// <summary>
    /// Selects whether lost-focus actions also run on every text change.
    /// </summary>
    ApplyLosFocusActionsOnTextChange
  }
  public delegate void TextBoxNumericBasePropertyChangedEventHandler(TextBoxNumericBase numericTextBox, TextBoxNumericBaseProperty textBoxProperty);
}
