namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The GroupBoxEx properties that raise PropertyChange when changed.
	/// </summary>
	public enum GroupBoxExPropery
	{
		TextAlign,
		VisualStyle,
		Office2003LineColor
	}

	public delegate void GroupBoxExPropertyChangedEventHandler(GroupBoxEx groupBox, GroupBoxExPropery prop);
}
