namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Names the RadioListBox properties reported through RadioListBoxPropertyChangeEventHandler.
  /// </summary>
  public enum RadioListBoxProperty
  {
    RadioButtonsImageList,
    CheckedIndex,
    XPThemedRadioButtons,
    SelectCheckedItem,
    CheckOnSelection 
  }

  public delegate void RadioListBoxPropertyChangeEventHandler(RadioListBox radioList, RadioListBoxProperty prop);
}
