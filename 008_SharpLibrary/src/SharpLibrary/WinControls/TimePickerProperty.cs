namespace SharpLibrary.WinControls
{
  /// <summary>
  /// All selects every field; MeridianDesignator is the AM/PM field.
  /// </summary>
  public enum TimePart
  {
    None,
    All,
    Hour,
    Minute,
    Second,
    MeridianDesignator
  }




  /// <summary>
  /// Margins around the clock and the simple picker; ClockToSimpleTimePickerMargin is the gap
  /// between them.
  /// </summary>
  public enum TimePickerProperty
  {
    LeftMargin,
    RightMargin,
    TopMargin,
    ClockToSimpleTimePickerMargin,
    BottomMargin
  }

  public delegate void TimePickerPropertyChangedEventHandler(TimePicker timePicker, TimePickerProperty timePickerProperty);
  
}
