namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Hour, Minute and Second notifications come from individual field edits.
  /// </summary>
  public enum TimeTextBoxProperty { 
    Separator, 
    ShowSeconds, 
    Show24HourFormat,
    Hour,
    Minute,
    Second,
    Minimum,
    Maximum,
    DisallowCharacterDeletion
  }
  public delegate void TimeTextBoxPropertyChangeEventHandler(TimeTextBox timeTextBox, TimeTextBoxProperty prop);
}
