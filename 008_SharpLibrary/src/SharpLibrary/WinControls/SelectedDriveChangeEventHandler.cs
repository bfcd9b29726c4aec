using System.IO;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Receives the newly selected drive as a DriveInfo.
  /// </summary>
  public delegate void SelectedDriveChangeEventHandler(object sender, DriveInfo driveInfo);
}
