using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A TreeView that can carry an ImageListEx for the hosts that draw its nodes' icons, and
	/// tells what part of a node a point is on.
	/// </summary>
	[ToolboxItem(true)]
	public class TreeViewEx : TreeView
	{
		private ImageListEx imageListEx;

		[Category("TreeViewEx Properties"), DefaultValue(null), Localizable(true)]
		public ImageListEx ImageListEx
		{
			get { return imageListEx; }
			set { imageListEx = value; }
		}

		/// <summary>
		/// The node at the point (client coordinates) and, in flags, the part of it the point is
		/// on: its plus/minus button or its check box.
		/// </summary>
		public TreeNode HitTest(Point pt, out TreeViewHitTestFlags flags)
		{
			TreeViewHitTestInfo info = HitTest(pt);
			flags = 0;
			if (info.Location == TreeViewHitTestLocations.PlusMinus)
				flags = TreeViewHitTestFlags.TVHT_ONITEMBUTTON;
			else if (info.Location == TreeViewHitTestLocations.StateImage)
				flags = TreeViewHitTestFlags.TVHT_ONITEMSTATEICON;
			return info.Node;
		}
	}
}
