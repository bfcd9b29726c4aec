namespace SharpLibrary.WinControls
{
  /// <summary>
  /// How tabs behave when they do not fit the strip width.
  /// </summary>
  public enum TabsFitting
  {
    ShrinkTabs,
    ShowArrows,
    FullWidth, 
    MultiLine,
    /// <summary>
    /// FixedWidth pairs with the FixedWidth and AlwaysUseFixedWidth entries of
    /// TabControlExProperty.
    /// </summary>
    FixedWidth
  }

  public enum TabsLocation
  {
    Top,
    Bottom,
    Left,
    Right
  }

  /// <summary>
  /// Members are positional; add new ones at the end so existing numeric values stay stable.
  /// </summary>
  public enum TabControlExProperty
  {
    TabsStyle,
    TabsLocation,
    TabsFitting,
    TabPagesCollection,
    SelectedTabIndex,
    ImageList,
    SelectedImageList,
    ShowText,
    ShowIcon,
    ShowSelectedTextBold,
    GlyphsColor,
    TextColor,
    HotTextColor,
    HotTrack,
    ShowClose,
    HoverSelect,
    ShowOnlySelectedTabText,
    TabDrag,
    TabControlContextMenu,
    KeepSelectedTabInSameRow,
    TabBaseColor,
    DocumentStyleBackColor,
    TabsAreaBackColor,
    IgnoreLightSource,
    FlatStyleSelectedTabColor,
    FlatStyleSelectedTabBorderColor,
    /// <summary>
    /// Controls whether the tab area redraws when the page collection changes.
    /// </summary>
    InvalidateOnTabCollectionChange,
    DrawDocumentMultilineSeparators,
    GradientStartColor,
    GradientEndColor,
    KeyboardTabsNavigation,
    FixedWidth,
    AlwaysUseFixedWidth,
    ShowFixedWidthTooltip,
    ShowDelay,
    HideDelay,
    BalloonTooltip,
    DrawFocusRectangle,
    FocusRectangleColor,
    EnableExtendedTabKeyNavigation,
    VerticalMargin,
    TabsImageList,
    StretchMargins,
    TabsLineColor,
    HorizontalText,
    LeftTabsTop,
    HideTabs,
    FirstTabMargin,
    Office2003SelectedTabStartGradient,
    Office2003SelectedTabEndGradient,
    Office2003TabStartGradient,
    Office2003TabEndGradient,
    AutomaticOneNoteTabPageBackColor,
    FixedSingleBorderColor,
  }

  /// <summary>
  /// This type is used to hit test TabControlEx instances and their parts.
  /// </summary>
  public enum TabControlHit
  {
    /// <summary>
    /// None means the point is outside every tab and glyph.
    /// </summary>
    None,
    Tab,
    LeftArrow,
    RightArrow,
    CloseButton
  }

  /// <summary>
  /// Internal indices into the glyph images; arrows have separate enabled and disabled images.
  /// </summary>
  internal enum TabControlGlyphImages
  {
    LeftArrowEnabled,
    LeftArrowDisabled,
    RightArrowEnabled,
    RightArrowDisabled,
    CloseButton
  }

  /// <summary>
  /// Reports which TabControlEx property changed.
  /// </summary>
  public delegate void TabControlExPropertyChangedHandler(TabControlEx tabControl, TabControlExProperty prop);
}
