namespace SelreMex.WinControls
{
  public enum VerticalAlignment { Top, Center, Bottom }
}
