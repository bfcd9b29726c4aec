using System;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Clock and Calculator each report their new value directly in the handler arguments.
  /// </summary>
  public delegate void TimeChangedEventHandler(Clock clock, DateTime newTime) ;
  public delegate void ValueChangedEventHandler(Calculator calculator, double newValue);
}
