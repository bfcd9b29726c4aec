namespace SharpLibrary.WinControls
{
  public enum VerticalAlignment { Top, Center, Bottom }
}
