using System;
using System.ComponentModel;
using System.Drawing.Design;

using SharpLibrary.Designers;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// None is 0x1, not zero, so it can be combined with other flags like any other bit.
  /// </summary>
  [Flags]
  [Editor(typeof(FlagsEditor), typeof(UITypeEditor))]
  public enum ShellAutoCompleteFlags
  {
    None = 0x1,
    FileSystem = 0x2,
    URLHistory = 0x4,
    URLMostRecentList = 0x8
  }
}
