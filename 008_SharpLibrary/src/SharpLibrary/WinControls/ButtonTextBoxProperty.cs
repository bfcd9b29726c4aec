namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The ButtonTextBox properties that raise ButtonTextBoxPropertyChange when changed.
	/// </summary>
	public enum ButtonTextBoxProperty
	{
		DrawButtonsBorder,
		ButtonsMargin,
		ButtonsTopMargin,
		ButtonsWidth
	}

	public delegate void ButtonTextBoxPropertyChangedEventHandler(ButtonTextBox textBox, ButtonTextBoxProperty prop);
}
