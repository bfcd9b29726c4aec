namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Names the SkinnedSlider properties that raise a change notification.
  /// </summary>
  public enum SkinnedSliderProperty{
    Minimum,
    Maximum,
    SliderBackground,
    TrackerImageList,
    AllowScaleCore,
    Style,
    XPThemedTrackDimension
  }
  public delegate void SkinnedSliderPropertyChangeEventHandler(SkinnedSlider slider, SkinnedSliderProperty prop);

  /// <summary>
  /// Standard or XP-themed drawing of the slider.
  /// </summary>
  public enum SliderStyle { Standard, XPThemed };
}
