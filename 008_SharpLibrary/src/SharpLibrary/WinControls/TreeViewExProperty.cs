using System.Drawing;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Names the TreeViewEx properties that raise a change notification.
  /// </summary>
  public enum TreeViewExProperty {
    CheckedImageList,
    UseCustomDoubleBuffering,
    UseIndeterminateCheckState,
    HotTrackingFontStyle,
    HotTrackingForeColor,
    HotTrackingBackColor,
    HotTrackingBorderColor,
    MultiSelection,
    StartWithRootNodeSelected,
    SelectedItemUnfocusColor,
    SelectedItemColor,
    SelectedItemBorderColor,
    DisableTextColor,
    UseXPThemedCheckBoxes,
    ImageListEx,
    /// <summary>
    /// FireDrawNodeTextEvent decides whether TreeViewExDrawNodeTextEventHandler is raised.
    /// </summary>
    FireDrawNodeTextEvent,
    EnhancedSelection,
    SupportEmbeddedControls
  };

  /// <summary>
  /// Passes the Graphics, node, bounds and selection state so a handler can draw the node text.
  /// </summary>
  public delegate void TreeViewExDrawNodeTextEventHandler(TreeViewEx tv, Graphics g, TreeNode node, Rectangle bounds, bool selected);

  public delegate void TreeViewExPropertyChangeEventHandler(TreeViewEx tv, TreeViewExProperty prop);
}
