namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The ControlEx properties that raise ControlExPropertyChange when changed.
	/// </summary>
	public enum ControlExProperty
	{
		BorderStyleEx
	}

	public delegate void ControlExPropertyChangedHandler(ControlEx controlEx, ControlExProperty prop);
}
