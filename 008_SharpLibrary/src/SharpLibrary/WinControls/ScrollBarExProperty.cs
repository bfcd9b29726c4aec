namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Scroll actions reported by the bar; Thumb members give drag direction.
  /// </summary>
  public enum ScrollBarEvent
  {
    LineUp,
    LineDown,
    PageUp,
    PageDown,
    ThumbUp,
    ThumbDown
  }
  /// <summary>
  /// Hit-test result covering both orientations; None means the point missed every part.
  /// </summary>
  public enum ScrollBarHit
  {
    UpArrow,
    DownArrow,
    PageUp,
    PageDown,
    Thumb,
    LeftArrow,
    RightArrow,
    PageLeft,
    PageRight,
    None
  }
  public enum ScrollBarExStyle
  {
    System,
    Standard
  }
  /// <summary>
  /// Members are positional, so inserting one shifts the value of all that follow.
  /// </summary>
  public enum ScrollBarExProperty
  {
    Position,
    BorderGap,
    SmallChange,
    LargeChange,
    Minimum,
    Maximum,
    /// <summary>
    /// Chooses whether thumb-drag events fire on every mouse move or only on release.
    /// </summary>
    ThumbDraggedFireFrequency,
    BackgroundColor,
    ForegroundColor,
    BorderColor,
    PressedColor,
    HoverColor,
    ArrowColor,
    GripperLightColor,
    GripperDarkColor,
    DrawGripper,
    DrawArrows,
    GradientStartBackgroundColor,
    GradientEndBackgroundColor,
    GradientStartForegroundColor,
    GradientEndForegroundColor,
    ThumbImageList,
    ScrollShaftImage,
    ThumbNonStretchUpperHeight,
    ThumbNonStretchLowerHeight,
    UpArrowImageList,
    DownArrowImageList,
    LeftArrowImageList,
    RightArrowImageList,
    UsingBothScrollBars,
    Style
  }
  /// <summary>
  /// MouseMove fires continuously while dragging; MouseUp fires once when the thumb is released.
  /// </summary>
  public enum ThumbDraggedFireFrequency
  {
    MouseMove,
    MouseUp
  }
  /// <summary>
  /// Delta carries the thumb movement reported with the event.
  /// </summary>
  public delegate void ThumbEventHandler(object sender, int delta);
  public delegate void ScrollBarExPropertyChangeEventHandler(ScrollBarEx sb, ScrollBarExProperty prop);
}
