namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The CheckComboBox properties that raise CheckComboBoxPropertyChange when changed.
	/// </summary>
	public enum CheckComboBoxProperty
	{
		Separator,
		AllowCustomText,
		AllowNoneHandling,
		CheckBoxesRightAligned,
		EllipsisTrimming,
		ImageList
	}

	public delegate void CheckComboBoxPropertyChangeEventHandler(CheckComboBox comboBox, CheckComboBoxProperty prop);

	/// <summary>
	/// Raised with the index of the item whose check state changed.
	/// </summary>
	public delegate void CheckChangeChangedEventHandler(CheckComboBox comboBox, int index);
}
