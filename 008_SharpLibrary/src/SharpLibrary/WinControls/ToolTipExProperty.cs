namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Explicit values 0 to 3 keep the numbering fixed if members are reordered.
  /// </summary>
  public enum TooltipIcon
  {
    None = 0,
    Info = 1,
    Warning = 2,
    Error = 3
  }

  /// <summary>
  /// Names the ToolTipEx properties that raise a change notification.
  /// </summary>
  public enum TooTipExProperty
  {
    Active,
    ShowAlways,
    AutomaticDelay,
    InitialDelay,
    ReshowDelay,
    AutoPopDelay,
    Balloon,
    ForeColor,
    BackColor,
    MaximumTooltipWidth,
    CenterTip,
    TooltipIcon,
    Title,
    AlwaysBalloon
  }

  public delegate void TooTipExPropertyChangeEventHandler(ToolTipEx tooltip, TooTipExProperty prop);
}
