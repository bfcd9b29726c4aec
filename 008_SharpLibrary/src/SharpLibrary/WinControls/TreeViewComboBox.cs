using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Summary description for TreeViewComboBox.
	/// </summary>
	[ToolboxItem(true)]
	public class TreeViewComboBox : AdvancedComboBox 
	{
		private TreeViewEx		treeView;
		private TreeViewComboBoxDisplayMode displayMode;
		private int				checkedNodesCounter;
		private bool			keepOpenWhenClickingOnGlyph;

		#region Event TreeViewComboBoxPropertyChange
		private TreeViewComboBoxPropertyChangeEventHandler TreeViewComboBoxPropertyChangeEvent;
		/// <summary>
		/// Raised when a TreeViewComboBoxProperty changes
		/// </summary>
		[Category("TreeViewComboBox Events"), Description("Raised when a TreeViewComboBoxProperty changes")]
		public event TreeViewComboBoxPropertyChangeEventHandler TreeViewComboBoxPropertyChange { add { TreeViewComboBoxPropertyChangeEvent += value; } remove { TreeViewComboBoxPropertyChangeEvent -= value; } }
		#endregion

		private bool firstTime = true;
		
		/// <summary>
		/// Constructor
		/// </summary>
		public TreeViewComboBox()
		{
			// The tree fills the drop-down window. Selection and check events both update the
			// text, and the current DisplayMode decides which of the two handlers acts.
			treeView = new TreeViewEx();
			dropDownWindow.ChildControl = treeView;
			treeView.BorderStyle = BorderStyle.None;
			treeView.AfterSelect += new TreeViewEventHandler (OnNodeSelected);	
			treeView.AfterCheck +=new TreeViewEventHandler(OnAfterCheck);
		}

		#region Public properties
		/// <summary>
		/// The DropDown won't close if the click happens on a plus or minus glyph
		/// </summary>
		[DefaultValue(false), Localizable(true), Category("Advanced ComboBox Properties"), Description("The DropDown won't close if the click happens on a plus or minus glyph")]
		public bool KeepOpenWhenClickingOnGlyph
		{
			get 
			{
				return keepOpenWhenClickingOnGlyph;
			}
			set 
			{
				if(keepOpenWhenClickingOnGlyph != value) 
				{
					keepOpenWhenClickingOnGlyph = value;
					OnPropertyChanged(TreeViewComboBoxProperty.KeepOpenWhenClickingOnGlyph);
				}
			}
		}

		/// <summary>
		/// The image list to be used to draw the icon portion of 
		/// the combo box
		/// </summary>
		[DefaultValue(null), Localizable(true), Category("Advanced ComboBox Properties"), Description("The image list to be used to draw the icon portion of the combo box")]
		public override ImageListEx ImageList
		{
			get 
			{
				// A TreeViewEx image list is returned first. Otherwise the plain ImageList is
				// wrapped in a new ImageListEx on every get, so two gets do not return the same
				// instance.
				ImageListEx exImageList = null;
				if(treeView.ImageListEx != null)
					return treeView.ImageListEx;
				ImageList imageList = treeView.ImageList;
				if(imageList != null)
					exImageList = new ImageListEx(imageList);
				return exImageList;
			}
		}

		/// <summary>
		/// TreeViewEx displayed on the dropdown portion of the ComboBox
		/// </summary>
		[Category("Advanced ComboBox Properties"), Description("TreeViewEx displayed on the dropdown portion of the ComboBox"), Localizable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TreeViewEx TreeView
		{
			get {return treeView;}
		}
		/// <summary>
		/// Determines the text the is displayed on the combo box section
		/// </summary>
		[DefaultValue(typeof(TreeViewComboBoxDisplayMode), "SingleNode"), Description("Determines the text that is displayed on the combo box section"), Localizable(true), Category("Advanced ComboBox Properties")]
		public TreeViewComboBoxDisplayMode DisplayMode
		{
			get {return displayMode;}
			set 
			{
				if(displayMode != value) 
				{
					displayMode = value;
					OnPropertyChanged (TreeViewComboBoxProperty.TreeViewComboBoxDisplayMode);
				}
			}
		}
		#endregion

		#region Private methods 
		private void OnNodeSelected (object sender, TreeViewEventArgs e) 
		{	
			// In CheckedNodes mode, selecting a node leaves the text alone. Only ticking or
			// unticking a node changes it.
			if(displayMode == TreeViewComboBoxDisplayMode.CheckedNodes)
				return;
			TreeNode	node = e.Node;
			ProcessSelectedNode (node);
		}

		//If displayMode is TreeViewComboBoxDisplayMode.CheckedNodes 
		//we will show the checked nodes in the treeviewcombobox
		//when the nodes are checked.
		private void OnAfterCheck(object sender, System.Windows.Forms.TreeViewEventArgs e)
		{
			if(displayMode != TreeViewComboBoxDisplayMode.CheckedNodes)
				return;			
			TreeNode	node = e.Node;
			ProcessSelectedNode (node);			
		}
		
		private void ProcessSelectedNode	(TreeNode node)
		{
			// With an empty tree or a null node, the text and image keep their previous values.
			if(treeView.Nodes.Count == 0 || node == null)
				return;
			
			string	nodeText = string.Empty;
			switch(displayMode)
			{
				case TreeViewComboBoxDisplayMode.SingleNode:
					nodeText = node.Text;
					break;
				case TreeViewComboBoxDisplayMode.NodeAndChildren:
					// For example, node "A" with children "B" and "C" gives "A, B, C". A node with
					// no children gives just "A". Only direct children are listed.
					int	childNodes = node.Nodes.Count;
					nodeText = node.Text;
					if(childNodes > 0)
						nodeText += ", ";
					for(int counter = 0; counter < childNodes; counter++)
					{
						nodeText += node.Nodes[counter].Text;
						if(counter != childNodes - 1)
							nodeText += ", ";
					}
					break;
				case TreeViewComboBoxDisplayMode.FullPath:
					nodeText = node.FullPath;
					break;
				case TreeViewComboBoxDisplayMode.CheckedNodes:
					// The counter must be reset before the recursive walk. GetCheckedNodesText
					// uses it across the whole tree to decide whether a separator is needed.
					checkedNodesCounter = 0;
					TreeNodeCollection nodes = treeView.Nodes;					
					nodeText=GetCheckedNodesText(nodes);
					break;
			}			
			// When nothing is ticked, the text is empty and the icon is cleared.
			if(displayMode == TreeViewComboBoxDisplayMode.CheckedNodes && nodeText==string.Empty)							
				ImageIndex = -1;			
			else
			{
				ImageIndex = node.ImageIndex;
				// A node without its own image falls back to the first image of whichever list has
				// images, so an icon is still shown.
				if(ImageIndex == -1)
				{
					ImageListEx exImageList = treeView.ImageListEx;
					if(exImageList != null && exImageList.Count > 0)
						ImageIndex = 0;
					else
					{
						ImageList imageList = treeView.ImageList;
						if(imageList != null && imageList.Images.Count > 0)
							ImageIndex = 0;
					}
				}
			}
		// The item height is recalculated for the new image before the text is assigned.
		CalculateItemHeight ();
		Text = nodeText;
		}

		/// <summary>
		/// This walks the tree depth-first, putting each node before its children. The separator
		/// depends on the shared counter, not on the local string. For example, if root "X" and its
		/// child "Y" are ticked, the result is "X, Y", with no leading comma on any line.
		/// </summary>
		private string GetCheckedNodesText(TreeNodeCollection nodes)
		{		
			string text=string.Empty;
			for(int nodeCount=0;nodeCount<nodes.Count;nodeCount++)
			{
				TreeNode node=nodes[nodeCount];
				if(node.Checked)
				{
					if(checkedNodesCounter!=0)
						text=text+", ";
					text=text+node.Text;
					checkedNodesCounter++;
				}
				if(node.Nodes.Count>0)
					text=text+GetCheckedNodesText(node.Nodes);
	
			}
			
			return text;
		}

		#endregion

		#region Framework methods
		/// <summary>
		/// Internal method implementation.
		/// </summary>
		/// <param name="e"></param>
		protected override void OnVisibleChanged(EventArgs e)
		{
			base.OnVisibleChanged(e);
			// This runs only on the first time the control is shown. It copies the tree's image
			// list into the combo and shows the node already selected before display.
			if(Visible && firstTime)
			{
				ImageList imageList = treeView.ImageList;
				ImageListEx exImgList = null;
				if (imageList != null)
				{
					exImgList = new ImageListEx (imageList);
				}
				ImageList = exImgList;
				firstTime = false;
				TreeNode node = treeView.SelectedNode;
				if(node != null)
					ProcessSelectedNode (node);
			}
		}

		/// <summary>
		/// Clears unwanted TreeView properties.
		/// </summary>
		protected override void ClearUnwantedProperties () 
		{
			base.ClearUnwantedProperties ();
			treeView.BorderStyle = BorderStyle.None;
		}

		/// <summary>
		/// Overidden method
		/// </summary>
		/// <param name="pt"></param>
		/// <returns></returns>
		protected override bool CanHideDropDown(Point pt) 
		{
			// Returning false keeps the drop-down open. This happens only for clicks on an
			// expand/collapse button or a state icon (check box). Point.Empty is treated as having
			// no click position, so the drop-down may close.
			if(keepOpenWhenClickingOnGlyph)
			{
				if(pt != Point.Empty && treeView != null) 
				{
					TreeViewHitTestFlags testFlags;
					treeView.HitTest (pt, out testFlags);
					//If the user clicked on a button or a state icon, we don't close the dropdown
					if((testFlags & TreeViewHitTestFlags.TVHT_ONITEMBUTTON) != 0 || 
						(testFlags & TreeViewHitTestFlags.TVHT_ONITEMSTATEICON) != 0)
						return false;
				}
			}			
			return true;
		}
		#endregion

		#region protected methods
		/// <summary>
		/// One could directly use the PropertyChanged event and switch 
		/// on the property. But, for the sake of clearness, we will raise an 
		/// event for each property change. Also, the user could override this
		/// method to react to a property change.
		/// </summary>
		/// <param name="property"></param>
		protected virtual void OnPropertyChanged (TreeViewComboBoxProperty property)
		{
			// The event is raised first, then the control repaints so the new setting is drawn.
			if(TreeViewComboBoxPropertyChangeEvent != null)
				TreeViewComboBoxPropertyChangeEvent (this, property);
			Invalidate();
		}
		#endregion
	}
}
