using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;

using SharpLibrary.Designers;

namespace SharpLibrary.WinControls
{
  public enum TreeViewComboBoxProperty
  {
    TreeViewComboBoxDisplayMode,
    KeepOpenWhenClickingOnGlyph
  }

  /// <summary>
  /// CheckedNodes shows the checked nodes rather than the selected one.
  /// </summary>
  public enum TreeViewComboBoxDisplayMode
  {
    SingleNode,
    NodeAndChildren,
    FullPath,
    CheckedNodes
  }

  /// <summary>
  /// Values are declared out of numeric order; ShowFiles is 1 and ShowHiddenFiles is 2.
  /// </summary>
  [Flags]
  [Editor(typeof(FlagsEditor), typeof(UITypeEditor))]
  public enum TreeNodeFlags
  {
    /// <summary>
    /// Description text is what FlagsEditor can show for each flag at design time.
    /// </summary>
    [Description("Shows names")]
    ShowName = 4,
    [Description("Shows paths")]
    ShowPath = 8,
    [Description("Shows files")]
    ShowFiles = 1,
    [Description("Shows hidden files")]
    ShowHiddenFiles = 2
  }

  public delegate void TreeViewComboBoxPropertyChangeEventHandler(TreeViewComboBox treeView, TreeViewComboBoxProperty prop);

}
