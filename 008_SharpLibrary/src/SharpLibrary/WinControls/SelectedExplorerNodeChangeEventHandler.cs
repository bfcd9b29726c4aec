namespace SharpLibrary.WinControls
{
  /// <summary>
  /// Passes the tree and the data of the node now selected.
  /// </summary>
  public delegate void SelectedExplorerNodeChangeEventHandler(ExplorerTree et, TreeNodeData tnd);
}
