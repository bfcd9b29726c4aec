namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The ButtonCheckComboBox properties that raise its property change event when changed; the delegate is in ButtonCheckComboBox.cs.
	/// </summary>
	public enum ButtonCheckComboBoxProperty
	{
		DrawButtonsBorder,
		ButtonsMargin,
		ButtonsTopMargin,
		ButtonsWidth
	}
}
