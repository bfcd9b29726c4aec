namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Names the SplitterEx properties that raise a change notification.
  /// </summary>
  public enum SplitterExProperty { UseCustomCursors, DrawGripper };

  public delegate void SplitterExPropertyChangedEventHandler(SplitterEx splitter, SplitterExProperty splitterProperty);
}
