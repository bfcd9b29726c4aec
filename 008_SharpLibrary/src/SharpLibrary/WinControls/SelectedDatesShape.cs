namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Shape used to draw the marked dates.
  /// </summary>
  public enum SelectedDatesShape
  {
    Ellipses,
    Rectangle
  }
}
