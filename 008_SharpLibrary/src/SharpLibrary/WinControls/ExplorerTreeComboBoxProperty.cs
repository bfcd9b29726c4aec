namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The ExplorerTreeComboBox properties that raise ExplorerTreeComboBoxPropertyChange when changed.
	/// </summary>
	public enum ExplorerTreeComboBoxProperty
	{
		ExplorerTreeComboBoxDisplayMode,
		KeepOpenWhenClickingOnGlyph
	}

	public delegate void ExplorerTreeComboBoxPropertyChangeEventHandler(ExplorerTreeComboBox comboBox, ExplorerTreeComboBoxProperty prop);

	/// <summary>
	/// What the edit part shows of the selected node.
	/// </summary>
	public enum ExplorerTreeComboBoxDisplayMode
	{
		SingleNode,
		NodeAndChildren,
		FullPath
	}
}
