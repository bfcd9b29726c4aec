namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The GradientColor properties that raise PropertyChange when changed.
	/// </summary>
	public enum GradientColorProperty
	{
		Name,
		Start,
		End
	}

	public delegate void GradientColorPropertyChangedEventHandler(GradientColor gradientColor, GradientColorProperty prop);
}
