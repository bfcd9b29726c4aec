namespace SharpLibrary.WinControls
{
  /// <summary>
  /// FitToParent keeps sub-panels filling the parent; FreeFlow lets them keep their own size.
  /// </summary>
  public enum SubPanelsInsertSizingMode
  {
    FitToParent,
    FreeFlow
  }

  /// <summary>
  /// On mouse sizing, Resize adjusts neighbours while Push moves them.
  /// </summary>
  public enum SubPanelsMouseSizingMode
  {
    Resize,
    Push
  }
}
