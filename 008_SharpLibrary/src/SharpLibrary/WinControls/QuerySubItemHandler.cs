using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Fills subItem through an out parameter, so every handler must assign it before returning.
  /// </summary>
  public delegate void QuerySubItemHandler(int rowIndex, int colIndex, out ListViewItem.ListViewSubItem subItem);
}
