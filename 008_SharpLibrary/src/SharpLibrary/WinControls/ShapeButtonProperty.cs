namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Trailing comma after the last member is legal C# and adds no value.
  /// </summary>
  public enum ShapeButtonProperty
  {
    ImageList,
    UseWindowRegion,
  }
  public delegate void ShapeButtonPropertyChangeEventHandler(ShapeButton sb, ShapeButtonProperty prop);
}
