using System.ComponentModel;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Each member names one RadioButtonEx property whose change raises a PropertyChange event.
  /// </summary>
  [Description("Defines the RadioButtonEx properties that raise a PropertyChange event when changed")]
  public enum RadioButtonExProperty
  {
    NormalColor,
    HotColor,
    DisableColor,
    CheckImageList,
    UncheckImageList,
    VisualStyle
  }

  /// <summary>
  /// Reports which RadioButtonEx property changed, passing the control and the property.
  /// </summary>
  public delegate void RadioBoxExPropertyChangeEventHandler(RadioButtonEx radioButton, RadioButtonExProperty prop);
}
