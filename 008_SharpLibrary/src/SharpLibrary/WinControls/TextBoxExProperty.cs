namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Shares its first seven members with RichTextBoxExProperty, but the two enums are separate
  /// types.
  /// </summary>
  public enum TextBoxExProperty
  {
    DrawFlat,
    DisableHotTrackingWhenReadOnly,
    DrawBorder,
    BorderColor,
    DisableHotTracking,
    HotTrackingBorderColor,
    DrawRoundedCorners,
    UseXPStylePasswordChar,
    DisableBackColor,
    DisableBorderColor,
    ShellAutoComplete,
    ShellAutoCompleteFlags,
    DisableForeColor
  }
  public delegate void TextExPropertyChangedHandler(TextBoxEx textBox, TextBoxExProperty prop);
}
