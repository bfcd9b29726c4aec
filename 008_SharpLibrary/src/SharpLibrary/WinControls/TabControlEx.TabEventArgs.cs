using System.Windows.Forms;
using SharpLibrary.Menus;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Lets a handler adjust the popup menu shown for a tab before it opens.
  /// </summary>
  public delegate void TabControlExTabContextMenuHandler(TabControlEx tabControl, TabPageEx page, PopupMenu contextMenu);

  public delegate void TabControlExTabChangeEventHandler(TabPageEx page);

    /// <summary>
    /// TabClosingArgs lets the handler decide whether the tab may close.
    /// </summary>
    public delegate void TabControlExTabValidateTabClosingHandler(TabControlEx tabControl, TabPageEx page, TabClosingArgs tca);

}
