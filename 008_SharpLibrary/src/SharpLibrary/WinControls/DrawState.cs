namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The state a control part is drawn in; also the index of its image in a state image list
	/// (normal, hot, pressed, disabled).
	/// </summary>
	public enum DrawState
	{
		Normal,
		Hot,
		Pressed,
		Disable
	}
}
