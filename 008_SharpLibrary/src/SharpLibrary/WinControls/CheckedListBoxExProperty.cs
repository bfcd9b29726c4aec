namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The CheckedListBoxEx properties that raise PropertyChange when changed.
	/// </summary>
	public enum CheckedListBoxExProperty
	{
		ImageList,
		IconImageList,
		SelectedItemColor,
		SelectedItemBorderColor,
		EnhancedSelection,
		UseXPThemedCheckBoxes
	}

	public delegate void CheckedListBoxExPropertyChangeEventHandler(CheckedListBoxEx listBox, CheckedListBoxExProperty prop);
}
