namespace SharpLibrary.WinControls
{
  /// <summary>
  /// None hides tab drawing; the OneNote variants differ only in colour source.
  /// </summary>
  public enum TabsStyle
  {
    None,
    Standard,
    Document,
    Flat,
    HighContrast,
    Office2003,
    XPTheme,
    CustomImages,
    OneNote,
    OneNoteLuna,
    OneNoteSystem,
    OneNoteCustom,
  }
}
