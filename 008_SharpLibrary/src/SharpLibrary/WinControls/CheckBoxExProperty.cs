namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The CheckBoxEx properties that raise PropertyChange when changed.
	/// </summary>
	public enum CheckBoxExProperty
	{
		NormalColor,
		HotColor,
		DisableColor,
		CheckImageList,
		UncheckImageList,
		IndeterminateImageList,
		VisualStyle
	}

	public delegate void CheckBoxExPropertyChangeEventHandler(CheckBoxEx checkBox, CheckBoxExProperty prop);
}
