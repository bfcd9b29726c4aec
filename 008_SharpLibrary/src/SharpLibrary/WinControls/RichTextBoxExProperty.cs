namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Names the RichTextBoxEx properties that raise a change notification.
  /// </summary>
  public enum RichTextBoxExProperty
  {
    DrawFlat,
    DisableHotTrackingWhenReadOnly,
    DrawBorder,
    BorderColor,
    DisableHotTracking,
    HotTrackingBorderColor,
    DrawRoundedCorners
  }

  public delegate void RichTextBoxExPropertyChangedHandler(RichTextBoxEx textBox, RichTextBoxExProperty prop);
}
