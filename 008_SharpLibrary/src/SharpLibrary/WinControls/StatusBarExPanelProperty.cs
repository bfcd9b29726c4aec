namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Custom draws the border using the panel's CustomBorderColor property.
  /// </summary>
  public enum StatusBarExPanelBorderStyle { None, Raised, Sunken, FixedSingle, Fixed3D, Custom };

  /// <summary>
  /// Names the StatusBarExPanel properties that raise a change notification; Control refers to a
  /// hosted control.
  /// </summary>
  public enum StatusBarExPanelProperty {Text,
    BorderStyle,
    Alignment,
    ImageIndex,
    AutoSize,
    TooltipText,
    Width,
    MinWidth,
    ForeColor,
    BackColor,
    Control,
    CustomBorderColor,
    GradientStartColor,
    GradientEndColor,
    BackgroundImage 
  }

  public delegate void StatusBarExPanelPropertyChangeEventHandler(StatusBarExPanel panel, StatusBarExPanelProperty prop);
}
