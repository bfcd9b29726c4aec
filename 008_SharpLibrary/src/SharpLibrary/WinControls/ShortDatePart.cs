namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Internal; identifies which field of a short date is active, None when none is.
  /// </summary>
  enum ShortDatePart
  {
    None,
    Month,
    Day,
    Year
  };
}
