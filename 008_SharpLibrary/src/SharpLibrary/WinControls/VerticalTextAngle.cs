namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Rotation of vertical text, either 90 or 270 degrees.
  /// </summary>
  public enum VerticalTextAngle { 
    Angle_90, 
    Angle_270 
  }
}
