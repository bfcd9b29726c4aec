namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Names the TabPageEx properties whose change is reported to the owning control.
  /// </summary>
  public enum TabPageExProperty
  {
    Title,
    ImageIndex,
    SelectedImageIndex,
    HideTab,
    TabBaseColor,
    TextColor,
    GradientStartColor,
    GradientEndColor,
    Enabled,
    TabTooltip
  }

  public delegate void TabPageExPropertyChangedHandler(TabPageEx page, TabPageExProperty prop);
}
