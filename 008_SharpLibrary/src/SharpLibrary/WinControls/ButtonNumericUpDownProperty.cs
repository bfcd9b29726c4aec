namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The ButtonNumericUpDown properties that raise ButtonNumericUpDownPropertyChange when changed.
	/// </summary>
	public enum ButtonNumericUpDownProperty
	{
		DrawButtonsBorder,
		ButtonsMargin,
		ButtonsWidth
	}

	public delegate void ButtonNumericUpDownPropertyChangedEventHandler(ButtonNumericUpDown upDown, ButtonNumericUpDownProperty prop);
}
