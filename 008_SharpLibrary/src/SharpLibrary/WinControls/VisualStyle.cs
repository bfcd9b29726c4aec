namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Shared style choice used across the controls.
  /// </summary>
  public enum VisualStyle
  {
    Standard,
    XPTheme,
    Office2003,
    IDE
  }
}
