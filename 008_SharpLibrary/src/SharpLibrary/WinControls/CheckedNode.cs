using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Pairs a tree node with its check state.
	/// </summary>
	internal class CheckedNode
	{
		private TreeNode		treeNode;
		/// <summary>
		/// The constructor always overwrites this default, so Indeterminate only applies until
		/// construction finishes.
		/// </summary>
		private CheckedState	checkState = CheckedState.Indeterminate;

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="node"></param>
		/// <param name="state"></param>
		public CheckedNode(TreeNode node, CheckedState state)
		{
			treeNode = node;
			checkState = state;
		}

		/// <summary>
		/// The tree node.
		/// </summary>
		public TreeNode Node
		{
			get {return treeNode;}
		}

		/// <summary>
		/// The check state of the node.
		/// </summary>
		public CheckedState State
		{
			get {return checkState;}
		}
	}
}
