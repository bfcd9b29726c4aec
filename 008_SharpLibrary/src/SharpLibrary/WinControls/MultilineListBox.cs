/*
 * Lists items that each take several lines: the item's text in bold, then each sub-item's text
 * below it, indented. The control creates its item collection with itself as owner and listens to
 * the collection's Changed event, so adding, removing or editing items just invalidates the
 * control. All drawing happens in OnPaint, which lays the lines out top to bottom on each paint.
 * The Sorting setter reorders the current items and then, like every property change, raises
 * PropertyChange and repaints through OnPropertyChanged.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel.Design;
using SharpLibrary.Drawing;
using SharpLibrary.Drawing.Text;
using SharpLibrary.Collections;

namespace SharpLibrary.WinControls
{
    #region MultilineListBox Supporting Declarations
    /// <summary>
    /// Defines the MultilineListBox control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum MultilineListBoxProperty
    {
        /// <summary>
        /// Each member names the list property whose change raised PropertyChange.
        /// </summary>
        BorderStyleEx,

        BackColor,

        InvalidateOnPropertyChanged,

        LeftMargin,

        ItemVerticalMargin,

        ExtraVerticalMargin,

        SubItemVerticalMargin,

        ImageList,

        SubItemImageList,

        DrawDividerLine,

        DividerLineColor,

        DividerLineMargin,

        NumberOfLines,

        SelectedItemBackgroundImage,

        SelectedItemBackColor,

        SelectedItemForeColor,

        SelectedItemBorderColor,

        SelectedItemUnfocusColor,

        Sorting,

        SelectionMode,

        TopIndex,

        ItemFont,

        SubItemFont,

        SubItemsUseIcons,

        EvenRowsBorderColor,

        OddRowsBorderColor,

        GradientStartColor,

        GradientEndColor,

        CheckBoxesImageList,

        ShowCheckBoxes,

        UseCheckBoxIndeterminateState,

        SelectedItem,
    }

    /// <summary>
    /// MultilineListBox Delegate for PropertyChange event
    /// </summary>
    public delegate void MultilineListBoxPropertyChangeEventHandler(MultilineListBox list, MultilineListBoxProperty prop);
    #endregion //MultilineListBox Supporting Declarations 

    #region MultilineListBoxItem Supportingn Declarations

    /// <summary>
    /// Names the item property that changed when an item reports a change.
    /// </summary>
    public enum MultilineListBoxItemProperty
    {
        FontStyle,

        BackColor,

        ForeColor,

        Text,

        Item,

        ImageIndex,

        Tag,

        LeftMargin,

        IconToTextMargin,

        ShowCheckBox,

        CheckedState,
    }

    /// <summary>
    /// MultilineListBoxItem Delegate for PropertyChangeEvent
    /// </summary>
    public delegate void MultilineListBoxItemPropertyChangeEventHandler(MultilineListBoxItem item, MultilineListBoxItemProperty prop);

    #endregion //MultilineListBoxItem Supportingn Declarations 

    #region MultilineListBoxSubItem Supportingn Declarations

    /// <summary>
    /// Names the sub-item property that changed when a sub-item reports a change.
    /// </summary>
    public enum MultilineListBoxSubItemProperty
    {
        FontStyle,

        ForeColor,

        Text,

        ImageIndex,

        Tag,

        LeftMargin,

        IconToTextMargin,

        ShowCheckBox,

        CheckedState,
    }

    /// <summary>
    /// MultilineListBoxSubItem Delegate for PropertyChangeEvent
    /// </summary>
    public delegate void MultilineListBoxSubItemPropertyChangeEventHandler(MultilineListBoxSubItem subItem, MultilineListBoxSubItemProperty prop);

    #endregion //MultilineListBoxSubItem Supportingn Declarations  

    #region MultilineListBox Class
    /// <summary>
    /// A list whose items take several lines: the item's text, then its sub-items' texts below
    /// it. Items are kept in the order of Sorting.
    /// </summary>
    [ToolboxItem(true)]
    public class MultilineListBox : ControlEx
    {
        /// <summary>
        /// Created in the constructor and never replaced. The Items property always returns this
        /// same collection.
        /// </summary>
        private MultilineListBoxItemCollection items;
        private SortOrder sorting = SortOrder.None;

        /// <summary>
        /// Raised with the changed property before the control repaints.
        /// </summary>
        [Category("MultilineListBox Events"), Description("Raised when a MultilineListBoxProperty changes")]
        public event MultilineListBoxPropertyChangeEventHandler PropertyChange;

        public MultilineListBox()
        {
            // Painting happens only in OnPaint, into a buffer, which avoids flicker. ResizeRedraw
            // repaints everything on resize because the text widths and divider lines depend on
            // Width.
            SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint |
                ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
            BackColor = SystemColors.Window;
            items = new MultilineListBoxItemCollection(this);
            // Any change in the collection only invalidates the control. It does not raise
            // PropertyChange.
            items.Changed += new EventHandler(OnItemsChanged);
        }

        [Category("MultilineListBox Properties"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public MultilineListBoxItemCollection Items
        {
            get { return items; }
        }

        /// <summary>
        /// The order of the items by text; setting it sorts the items there are.
        /// </summary>
        [Category("MultilineListBox Properties"), DefaultValue(SortOrder.None), Localizable(true)]
        public SortOrder Sorting
        {
            get { return sorting; }
            set
            {
                if (sorting != value)
                {
                    sorting = value;
                    // Switching back to None keeps the current order. The items are not put back
                    // in the order they were added.
                    if (sorting != SortOrder.None)
                        items.SortItems();
                    OnPropertyChanged(MultilineListBoxProperty.Sorting);
                }
            }
        }

        /// <summary>
        /// Raises PropertyChange and then repaints.
        /// </summary>
        protected virtual void OnPropertyChanged(MultilineListBoxProperty property)
        {
            if (PropertyChange != null)
                PropertyChange(this, property);
            Invalidate();
        }

        /// <summary>
        /// Each item's text, then its sub-items' texts one line each, with a line between items.
        /// </summary>
        protected override void OnPaint(PaintEventArgs pe)
        {
            Graphics g = pe.Graphics;
            // The whole client area is cleared each time, so nothing from an earlier paint is left
            // behind.
            g.Clear(BackColor);
            // Every line has the same height. A font 13 pixels high gives 15-pixel lines, so an
            // item with two sub-items takes 3 × 15 + 1 = 46 pixels, counting its divider.
            int lineHeight = Font.Height + 2;
            int top = 0;
            // The bold font for item text and the divider pen are created for each paint and
            // disposed when it ends.
            using (Font itemFont = new Font(Font, FontStyle.Bold))
            using (Pen dividerPen = new Pen(SystemColors.ControlLight))
            {
                // Drawing stops at the first item that would start below the bottom edge. An item
                // that has started draws all its sub-items even past the bottom, and there is no
                // scrolling to reach items beyond it.
                for (int i = 0; i < items.Count && top < Height; i++)
                {
                    MultilineListBoxItem item = items[i];
                    TextRenderer.DrawText(g, item.Text, itemFont, new Rectangle(2, top + 1, Width - 4, lineHeight), ForeColor, TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
                    top += lineHeight;
                    for (int j = 0; j < item.SubItems.Count; j++)
                    {
                        // Sub-items are indented to x = 10, against x = 2 for the item text. Both
                        // are clipped with an ellipsis at the right edge.
                        TextRenderer.DrawText(g, item.SubItems[j].Text, Font, new Rectangle(10, top + 1, Width - 12, lineHeight), ForeColor, TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
                        top += lineHeight;
                    }
                    // The divider is drawn under the last sub-item. Moving top down one pixel
                    // keeps the next item's text off the line.
                    g.DrawLine(dividerPen, 0, top, Width, top);
                    top++;
                }
            }
        }

        private void OnItemsChanged(object sender, EventArgs e)
        {
            // A repaint is enough, because OnPaint reads the collection afresh each time.
            Invalidate();
        }
    }
    #endregion //MultilineListBox Class 
}
