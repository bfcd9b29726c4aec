using System;
using System.ComponentModel;
using System.Security.Permissions;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

using SharpLibrary.Win32;
using System.Security;

namespace SharpLibrary.WinControls
{
    #region ExplorerTreeComboBox
    /// <summary>
    /// Class that represents a ComboBox that can have a ExplorerTree embedded as its dropdown portion
    /// </summary>
    [ToolboxItem(true)]
    public class ExplorerTreeComboBox : AdvancedComboBox
    {
        #region Constructor
        /// <summary>
        /// Class constructor - create the ExplorerTree and add it to the 
        /// drop down window.
        /// </summary>
        public ExplorerTreeComboBox()
        {
            // Create the native explorer tree
            explorerTree = new ExplorerTree();

            // The tree's native window is created here, before it is placed in the drop down, so
            // later handle-dependent calls on it have a window to work with.
            explorerTree.ForceCreateHandle();

            // Add it to the drop down window
            dropDownWindow.ChildControl = explorerTree;

            // We don't want a border on the explorer tree control since we are putting it in the drop down window
            explorerTree.BorderStyle = BorderStyle.None;

            // Event that occurs when a node is selected
            explorerTree.AfterSelect +=new TreeViewEventHandler(OnNodeSelected);
        }
        #endregion

        #region Visible Changed Handler
        /// <summary>
        /// #13454 - needed when re-displaying the control at design time
        /// </summary>
        private bool firstTime = true;

        /// <summary>
        /// Called whenever the Visible property changes
        /// </summary>
        /// <param name="e"></param>
        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            // Runs once, on the first time the control becomes visible; after that the selection
            // is left as the user set it.
            if (this.Visible && firstTime)
            {
                firstTime = false;
                // #14423
                if (explorerTree.Nodes.Count > 0)
                {
                    // Setting SelectedNode raises AfterSelect, which fills in the combo text and
                    // icon from the first root node.
                    explorerTree.SelectedNode = explorerTree.Nodes[0];
                }
            }
        }
        #endregion

        #region ClearUnwantedProperties
        /// <summary>
        /// Determine which properties should not be visible in the property grid.
        /// </summary>
        protected override void ClearUnwantedProperties()
        {
            base.ClearUnwantedProperties();

            // Re-applied after the base call so the embedded tree stays borderless inside the drop
            // down window.
            explorerTree.BorderStyle = BorderStyle.None;
        }
        #endregion
        
        #region DrawIcon
        /// <summary>
        /// Called to draw the icon portion of the combo box.  This allos derived classes to draw thier 
        /// own icons.
        /// </summary>
       /// <param name="g">The graphics object to draw on</param>
        /// <param name="bounds">The bounds to draw the icon in</param>
        /// <param name="xPos">Where to draw the icon.  This can be changed for the caller.</param>
        protected override void DrawIcon(System.Drawing.Graphics g, Rectangle bounds, ref int xPos) 
        {
            // Nothing is drawn and xPos is left unchanged when there is no image index or the tree
            // has no system image list, so text starts at the original position.
            if (ImageIndex != -1 && explorerTree.SystemImageList != IntPtr.Zero)
            {
                IntPtr hImageList = explorerTree.SystemImageList;

                ImageListDrawFlags drawStyle = ImageListDrawFlags.ILD_NORMAL;

                TreeNode selNode = explorerTree.SelectedNode;

                if (selNode == null)
                {
                    // No selection means no overlay data to read, so the icon is skipped entirely.
                    return;
                }

                TreeNodeData data = null;
                if (selNode != null)
                {
                    data = (TreeNodeData)selNode.Tag;
                }

                bool hasShareOverlay = false;
                bool hasLinkOverlay = false;
                if (data != null)
                {
                    hasShareOverlay = data.HasShareOverlay;
                    hasLinkOverlay = data.HasLinkOverlay;
                }

                // Share and link overlays are OR-ed into the draw flags, so a node with both gets
                // both overlay bits.
                if (hasShareOverlay)
                {
                    // Setup the overlay for the share
                    drawStyle = (ImageListDrawFlags)((int)drawStyle | WindowsAPI.INDEXTOOVERLAYMASK(1));
                }

                if (hasLinkOverlay)
                {
                    // Setup the overlay for the link
                    drawStyle = (ImageListDrawFlags)((int)drawStyle | WindowsAPI.INDEXTOOVERLAYMASK(2));
                }

                // make icon disabled if combobox disabled.
                if (!Enabled)
                    drawStyle = ImageListDrawFlags.ILD_BLEND50;

                // Draw the icon, centered vertically in the bounds
                IntPtr pDC = g.GetHdc();
                
                // The disabled check above replaces every flag, so a disabled control draws a
                // blended icon without overlays.
                WindowsAPI.ImageList_DrawEx (hImageList,
                    ImageIndex,
                    pDC,
                    xPos,
                    bounds.Top + ((bounds.Height - ICON_SIZE) / 2),
                    0,
                    0,
                    0xFFFFFFFF,
                    0xFFFFFFFF,
                    drawStyle);

                // The HDC must be released before the Graphics object is used again for drawing
                // the text.
                g.ReleaseHdc(pDC);

                // Adjust the position for any text that is to be drawn
                xPos = xPos + (ICON_SIZE + IconToTextMargin);  
            }
        }
        #endregion

        #region CanHideDropDown
        /// <summary>
        /// Determines whether the drop down portion of the combobox can be hidden 
        /// </summary>
        /// <param name="pt">Where the hit test happened</param>
        /// <returns>true if the combobox can be hidden, false if not</returns>
        protected override bool CanHideDropDown(Point pt)
        {
            // check if we are clicking on a glyph
            if (KeepOpenWhenClickingOnGlyph &&
                pt != Point.Empty &&
                explorerTree != null)
            {
                TreeViewHitTestFlags hitTestFlags;

                // Only the hit-test flags are needed here; the returned node is ignored.
                explorerTree.HitTest(pt, out hitTestFlags);

                if ((hitTestFlags & TreeViewHitTestFlags.TVHT_ONITEMBUTTON) != 0)
                {
                    // A click on a plus or minus glyph only expands or collapses the node, so the
                    // drop down stays open.
                    return false;
                }
            }          

            return true;
        }
        #endregion

        #region OnNodeSelected
        /// <summary>
        /// Called whenever a node is selected.  This allows us to update the text and the height of the current node.
        /// </summary>
        /// <param name="sender">the object that wen fired the event</param>
        /// <param name="e">Contains the event data</param>
        private void OnNodeSelected(object sender, TreeViewEventArgs e)
        {
            TreeNode node = e.Node;

            ProcessSelectedNode(node);
        }
        #endregion

        #region ProcessSelectedNode
        /// <summary>
        /// Do the appropraite procssing based on the current display mode 
        /// and the currently selected node
        /// </summary>
        /// <param name="node">The currently selected node</param>
        private void ProcessSelectedNode(TreeNode node)
        {
            // Length check 
            if (explorerTree.Nodes.Count == 0 ||
                node == null)
            {
                return;
            }
   
            // Determine the text to display.
            string text = string.Empty;

            // Each display mode builds the text differently; for example, in NodeAndChildren a
            // node "C:" with children "A" and "B" gives "C:, A, B", and a node with no children
            // gives just "C:".
            if (displayMode == ExplorerTreeComboBoxDisplayMode.SingleNode)
            {
                text = node.Text;
            }
            else if (displayMode == ExplorerTreeComboBoxDisplayMode.NodeAndChildren)
            {
                int cnt = node.Nodes.Count;

                // Always use this
                text = node.Text;

                if (cnt > 0)
                {
                    text += ", ";
                }
                
                // Process any children nodes
                for (int i = 0; i < cnt; i++)
                {
                    text += node.Nodes[i].Text;
                    if (i != cnt - 1)
                    {
                        text += ", ";
                    }
                }
            } 
            else if (displayMode == ExplorerTreeComboBoxDisplayMode.FullPath)
            {
                // When used with the WinControlsX data grid, the grids set a property that allows us to display 
                // the full path to the node.  The grid requires this for it's custom cell editing code.
                TreeNodeData data = (TreeNodeData)node.Tag;
                // The path from the node data is preferred; the tree's FullPath is the fallback
                // when that path is empty.
                text = data.GetPath();
                if (text == string.Empty) 
                {
                    // Just use the full path
                    text = node.FullPath;
                }
            }

            // #7979 - Set this for use and call CalculateItemHeight - it will choose the larger value between the two
            ImageIndex = node.ImageIndex;

            // #12847
            CalculateItemHeight();

            // Set the text
            this.Text = text;
        }
        #endregion

        #region Constants
        private const int ICON_SIZE = 16;
        #endregion

        #region Override Properties
        /// <summary>
        /// The ImageList that is applied to the combobox
        /// </summary>
        /// <value>ImageList</value>
        [DefaultValue(null)]
        [Category("Advanced ComboBox Properties")]
        [Description("The image list to be used to draw the icon portion of the combo box")]
        [Localizable(true)]
        public override ImageListEx ImageList
        {
            get
            {
                // A new wrapper is built on each call and null is returned when the tree has no
                // image list.
                ImageList imageList = explorerTree.ImageList;
                ImageListEx imageListEx = null;

                if (imageList != null)
                {
                    imageListEx = new ImageListEx(imageList);
                }
                return imageListEx;
            }
        }
        #endregion

        #region PropertyChange Event (WithEvents Aware)
        /// <summary>
        /// Backing delegate for the event; the accessors below update it lock-free.
        /// </summary>
        private ExplorerTreeComboBoxPropertyChangeEventHandler eg;

        /// <summary>
        /// Raised when a ExplorerTreeComboBoxProperty changes
        /// </summary>
        [Category("ExplorerTreeComboBox Events")]
        [Description("Raised when a ExplorerTreeComboBoxProperty changes")]
        public event ExplorerTreeComboBoxPropertyChangeEventHandler ExplorerTreeComboBoxPropertyChange
        {
            add
            {
                // Compare-and-swap loop: retries when another thread changed the delegate between
                // the read and the exchange, so no concurrent subscription is lost.
                ExplorerTreeComboBoxPropertyChangeEventHandler h = this.eg;
                ExplorerTreeComboBoxPropertyChangeEventHandler prev;
                do
                {
                    prev = h;
                    ExplorerTreeComboBoxPropertyChangeEventHandler next = (ExplorerTreeComboBoxPropertyChangeEventHandler)System.Delegate.Combine(prev, value);
                    h = System.Threading.Interlocked.CompareExchange(ref this.eg, next, prev);
                } while ((object)h != (object)prev);
            }
            remove
            {
                ExplorerTreeComboBoxPropertyChangeEventHandler h = this.eg;
                ExplorerTreeComboBoxPropertyChangeEventHandler prev;
                do
                {
                    prev = h;
                    ExplorerTreeComboBoxPropertyChangeEventHandler next = (ExplorerTreeComboBoxPropertyChangeEventHandler)System.Delegate.Remove(prev, value);
                    h = System.Threading.Interlocked.CompareExchange(ref this.eg, next, prev);
                } while ((object)h != (object)prev);
            }
        }
        #endregion

        #region ExplorerTreeComboBox OnPropertyChanged

        /// <summary>
        /// Called whenever any ExplorerTreeComboBox property get set.  This allows anyone to be
        /// notified of any UI impacting properties
        /// </summary>
        /// <param name="property">The ExplorerTreeComboBoxProperty that got set</param>
        protected virtual void OnPropertyChanged(ExplorerTreeComboBoxProperty property)
        {
            // Copied to a local so a handler removed on another thread after the null check cannot
            // cause a null call.
            ExplorerTreeComboBoxPropertyChangeEventHandler eh = this.eg;

            if (eh != null)
            {
                eh(this, property);
            }
            // Invalidates after every property change, so the combo repaints even when no one
            // listens.
            Invalidate();
        }
        #endregion

        #region KeepOpenWhenClickingOnGlyph
        private bool keepOpenWhenClickingOnGlyph;

        /// <summary>
        /// Called to indicate if the drowndown will remain open if clicking on a '+' or '-' glyph
        /// </summary>
        [DefaultValue(false)]        
        [Category("Advanced ComboBox Properties")]
        [Description("The DropDown won't close if the click happens on a plus or minus glyph")]
        [Localizable(true)]
        public bool KeepOpenWhenClickingOnGlyph
        {
            get
            {
                return keepOpenWhenClickingOnGlyph;
            }
            set
            {
                if (keepOpenWhenClickingOnGlyph != value)
                {
                    keepOpenWhenClickingOnGlyph = value;
                    OnPropertyChanged(ExplorerTreeComboBoxProperty.KeepOpenWhenClickingOnGlyph);
                }
            }
        }
        #endregion

        #region ExplorerTree
        private ExplorerTree explorerTree;

        /// <summary>
        /// The ExplorerTree object that is being displayed in the drop down of the combo box
        /// </summary>
        [Localizable(true)]
        [Description("ExplorerTree displayed on the dropdown portion of the ComboBox")]
        [Category("Advanced ComboBox Properties")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ExplorerTree ExplorerTree
        {
            get
            {
                return explorerTree;
            }
        }
        #endregion

        #region DisplayMode
        private ExplorerTreeComboBoxDisplayMode displayMode;

        /// <summary>
        /// What should be displayed on the combo part of the control
        /// </summary>
        [Description("Determines the text that is displayed on the combo box section")]
        [DefaultValue(typeof(ExplorerTreeComboBoxDisplayMode), "SingleNode")]
        [Category("Advanced ComboBox Properties")]
        [Localizable(true)]
        public ExplorerTreeComboBoxDisplayMode DisplayMode
        {
            get
            {
                return displayMode;
            }
            set
            {
                if (displayMode != value)
                {
                    displayMode = value;
                    OnPropertyChanged(ExplorerTreeComboBoxProperty.ExplorerTreeComboBoxDisplayMode);
                }
            }            
        }
        #endregion
    }

    #endregion
}
