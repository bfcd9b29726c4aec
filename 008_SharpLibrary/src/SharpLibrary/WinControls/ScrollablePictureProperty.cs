using System.Drawing;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Names the ScrollablePicture properties that raise a change notification.
  /// </summary>
  public enum ScrollablePictureProperty { Image, ScrollSize, DisplayMode };

  /// <summary>
  /// Normal or Centered placement of the image inside the scroll area.
  /// </summary>
  public enum ScrollablePictureDisplayMode { Normal, Centered };

  public delegate void ScrollablePicturePropertyChangeEventHandler(ScrollablePicture sp, ScrollablePictureProperty prop);
}
