namespace SharpLibrary.WinControls
{
  public enum SimpleTimePickerProperty
  {
    UseArrowKeysToNavigateFields
  }
  /// <summary>
  /// Time change details arrive in a TimeChangeEventArgs rather than as plain values.
  /// </summary>
  public delegate void SimpleTimePickerValueChangedEventHandler(SimpleTimePicker picker, TimeChangeEventArgs tca);
  public delegate void SimpleTimePickerPropertyChangeEventHandler(SimpleTimePicker picker, SimpleTimePickerProperty prop);
}
