namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Custom draws the title border in a user-chosen color.
  /// </summary>
  public enum TitleBorderStyle { FixedSingle, Raised, Outlook, Custom }
}
