namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The ButtonComboBox properties that raise ButtonComboBoxPropertyChange when changed.
	/// </summary>
	public enum ButtonComboBoxProperty
	{
		DrawButtonsBorder,
		ButtonsMargin,
		ButtonsWidth
	}

	public delegate void ButtonComboBoxPropertyChangedEventHandler(ButtonComboBox comboBox, ButtonComboBoxProperty prop);
}
