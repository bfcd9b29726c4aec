namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Text3D draws text with a three-dimensional effect; None draws it plain.
  /// </summary>
  public enum TextFX
  {    
    None,
    Text3D,
  }

}
