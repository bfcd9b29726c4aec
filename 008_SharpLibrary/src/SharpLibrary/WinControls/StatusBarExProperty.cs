namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Names the StatusBarEx properties that raise a change notification.
  /// </summary>
  public enum StatusBarExProperty
  {
  ImageList,
  ShowPanels,
  HorizontalMargin,
  VerticalMargin,
  ShowResizeGrip,
  ResizeGripColor,
  AutoSizePadding,
  CustomBorderColor,
  GradientStartColor,
  GradientEndColor,
  UseXPThemeGripper,
  UseXPThemeBackground
  }

  public delegate void StatusBarExPropertyChangeEventHandler(StatusBarEx statusBar, StatusBarExProperty prop);
}
