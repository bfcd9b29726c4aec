namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The ButtonDomainUpDown properties that raise ButtonDomainUpDownPropertyChange when changed.
	/// </summary>
	public enum ButtonDomainUpDownProperty
	{
		DrawButtonsBorder,
		ButtonsMargin,
		ButtonsWidth
	}

	public delegate void ButtonDomainUpDownPropertyChangedEventHandler(ButtonDomainUpDown upDown, ButtonDomainUpDownProperty prop);
}
