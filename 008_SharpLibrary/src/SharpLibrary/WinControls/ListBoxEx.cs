/*
 * Draws a ListBox's items itself. The constructor switches the list to fixed owner draw, so
 * Windows Forms calls OnDrawItem once per visible item, and OnDrawItem hands each item to the
 * virtual DrawListBoxItem. That method paints the background or selection, then the icon if there
 * is one, then the text. Each property setter goes through SetMargin or SetColor, which store a
 * value only when it really changes. They then call OnPropertyChanged, which raises PropertyChange
 * and invalidates the control, so the next paint uses the new value.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel.Design;
using SharpLibrary;
using SharpLibrary.Utilities;
using SharpLibrary.Drawing;
using SharpLibrary.Drawing.Text;
using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
    #region ListBoxEx Supporting Declarations

    /// <summary>
    /// Defines the ListBoxEx control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum ListBoxExProperty
    {
        /// <summary>
        /// Each member names the property whose setter raised PropertyChange. The five margin
        /// members are raised only for a value that is not negative and differs from the current
        /// one.
        /// </summary>
        TextLeftMargin,

        TextTopMargin,

        TextBottomMargin,

        SelectedItemBackColor,

        SelectedItemForeColor,

        SelectedItemBorderColor,

        SelectedItemUnfocusBackColor,

        SelectedItemUnfocusForeColor,

        /// <summary>
        /// Raised by the EnhancedSelection setter, which is hidden from the property grid, so only
        /// code can cause it.
        /// </summary>
        EnhancedSelection,

        ImageList,

        IconLeftMargin,

        IconToTextMargin,
    }

    /// <summary>
    /// ListBoxEx Delegate for PropertyChange event
    /// </summary>
    public delegate void ListBoxExPropertyChangeEventHandler(ListBoxEx lb, ListBoxExProperty prop);

    #endregion //ListBoxEx Supporting Declarations 

    #region ListBoxEx Class    
    /// <summary>
    /// An owner-drawn list box: each item is drawn with an optional icon of ImageList and its
    /// text, between the margins given, and the selected item in the selection colours (or by an
    /// EnhancedSelection). Derived lists draw their own items by overriding DrawListBoxItem.
    /// </summary>
    [ToolboxItem(true), DefaultEvent("PropertyChange")]
    public class ListBoxEx : ListBox
    {
        #region Events
        /// <summary>
        /// Handlers run after the new value is stored and before the control is invalidated, so
        /// reading the property inside a handler gives the new value.
        /// </summary>
        [Category("ListBoxEx Events"), Description("Raised when a ListBoxExProperty changes")]
        public event ListBoxExPropertyChangeEventHandler PropertyChange;
        #endregion

        #region Variables
        /// <summary>
        /// The icon index of the items that show one, keyed by item.
        /// </summary>
        protected internal Hashtable iconIndexHashTable = new Hashtable();
        /// <summary>
        /// While this is null no icon is drawn, even for items that have an entry in
        /// iconIndexHashTable.
        /// </summary>
        private ImageListEx imageList;
        private EnhancedSelection enhancedSelection;
        /// <summary>
        /// Pixel margins. Their defaults match the DefaultValue attributes on the properties (2, 1,
        /// 1, 2, 2), so the designer writes out only changed values.
        /// </summary>
        private int textLeftMargin = 2;
        private int textTopMargin = 1;
        private int textBottomMargin = 1;
        private int iconLeftMargin = 2;
        private int iconToTextMargin = 2;
        /// <summary>
        /// The back colours depend on whether focus is anywhere inside the control (ContainsFocus).
        /// The text colours depend on whether the control itself is focused (Focused).
        /// </summary>
        private Color selectedItemBackColor = ColorUtil.VSNetSelectionColor;
        private Color selectedItemForeColor = SystemColors.ControlText;
        private Color selectedItemBorderColor = SystemColors.Highlight;
        private Color selectedItemUnfocusBackColor = ColorUtil.VSNetControlColor;
        private Color selectedItemUnfocusForeColor = SystemColors.ControlText;
        #endregion

        public ListBoxEx()
        {
            // Without owner draw the stock ListBox paints items and OnDrawItem is never called.
            // With the fixed mode every item has the height ItemHeight.
            DrawMode = DrawMode.OwnerDrawFixed;
        }

        #region Properties
        [Category("ListBoxEx Properties"), DefaultValue(null), Localizable(true)]
        public virtual ImageListEx ImageList
        {
            get { return imageList; }
            set
            {
                // This compares references, so assigning the same ImageListEx again raises no
                // event and causes no repaint.
                if (imageList != value)
                {
                    imageList = value;
                    OnPropertyChanged(ListBoxExProperty.ImageList);
                }
            }
        }

        /// <summary>
        /// Draws the selected item instead of the selection colours when set.
        /// </summary>
        [Browsable(false), DefaultValue(null)]
        public EnhancedSelection EnhancedSelection
        {
            get { return enhancedSelection; }
            set
            {
                if (enhancedSelection != value)
                {
                    enhancedSelection = value;
                    OnPropertyChanged(ListBoxExProperty.EnhancedSelection);
                }
            }
        }

        [Category("ListBoxEx Properties"), DefaultValue(2), Localizable(true)]
        public virtual int TextLeftMargin
        {
            get { return textLeftMargin; }
            set { SetMargin(ref textLeftMargin, value, ListBoxExProperty.TextLeftMargin); }
        }

        [Category("ListBoxEx Properties"), DefaultValue(1), Localizable(true)]
        public int TextTopMargin
        {
            get { return textTopMargin; }
            set { SetMargin(ref textTopMargin, value, ListBoxExProperty.TextTopMargin); }
        }

        [Category("ListBoxEx Properties"), DefaultValue(1), Localizable(true)]
        public int TextBottomMargin
        {
            get { return textBottomMargin; }
            set { SetMargin(ref textBottomMargin, value, ListBoxExProperty.TextBottomMargin); }
        }

        [Category("ListBoxEx Properties"), DefaultValue(2), Localizable(true)]
        public virtual int IconLeftMargin
        {
            get { return iconLeftMargin; }
            set { SetMargin(ref iconLeftMargin, value, ListBoxExProperty.IconLeftMargin); }
        }

        [Category("ListBoxEx Properties"), DefaultValue(2), Localizable(true)]
        public int IconToTextMargin
        {
            get { return iconToTextMargin; }
            set { SetMargin(ref iconToTextMargin, value, ListBoxExProperty.IconToTextMargin); }
        }

        [Category("ListBoxEx Properties"), Localizable(true)]
        public Color SelectedItemBackColor
        {
            get { return selectedItemBackColor; }
            set { SetColor(ref selectedItemBackColor, value, ListBoxExProperty.SelectedItemBackColor); }
        }

        [Category("ListBoxEx Properties"), Localizable(true)]
        public Color SelectedItemForeColor
        {
            get { return selectedItemForeColor; }
            set { SetColor(ref selectedItemForeColor, value, ListBoxExProperty.SelectedItemForeColor); }
        }

        [Category("ListBoxEx Properties"), Localizable(true)]
        public Color SelectedItemBorderColor
        {
            get { return selectedItemBorderColor; }
            set { SetColor(ref selectedItemBorderColor, value, ListBoxExProperty.SelectedItemBorderColor); }
        }

        [Category("ListBoxEx Properties"), Localizable(true)]
        public Color SelectedItemUnfocusBackColor
        {
            get { return selectedItemUnfocusBackColor; }
            set { SetColor(ref selectedItemUnfocusBackColor, value, ListBoxExProperty.SelectedItemUnfocusBackColor); }
        }

        [Category("ListBoxEx Properties"), Localizable(true)]
        public Color SelectedItemUnfocusForeColor
        {
            get { return selectedItemUnfocusForeColor; }
            set { SetColor(ref selectedItemUnfocusForeColor, value, ListBoxExProperty.SelectedItemUnfocusForeColor); }
        }
        #endregion

        #region Overrides and virtual methods
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            DrawListBoxItem(e);
        }

        /// <summary>
        /// Draws one item: its background or selection, its icon and its text.
        /// </summary>
        protected virtual void DrawListBoxItem(DrawItemEventArgs e)
        {
            // The system can ask for a draw with no valid item, such as index -1 to draw focus in
            // an empty list. In that case nothing is drawn.
            if (e.Index < 0 || e.Index >= Items.Count)
                return;

            Graphics g = e.Graphics;
            Rectangle r = e.Bounds;
            bool selected = (e.State & DrawItemState.Selected) != 0;

            // An EnhancedSelection replaces both the fill and the focus border of the selected
            // item. It is told whether the control is focused.
            if (selected && enhancedSelection != null)
            {
                enhancedSelection.DrawSelection(g, r, Focused);
            }
            else
            {
                // An unselected item gets BackColor. A selected item gets the focused or unfocused
                // selection colour, depending on ContainsFocus.
                Color backColor = !selected ? BackColor : ContainsFocus ? selectedItemBackColor : selectedItemUnfocusBackColor;
                using (Brush brush = new SolidBrush(backColor))
                    g.FillRectangle(brush, r);
                if (selected && ContainsFocus)
                {
                    // A one-pixel pen covers Width+1 pixels, so one pixel is taken off each size
                    // to keep the frame inside the bounds. For bounds at 0 with width 100, the
                    // frame runs from 0 to 99.
                    using (Pen pen = new Pen(selectedItemBorderColor))
                        g.DrawRectangle(pen, r.Left, r.Top, r.Width - 1, r.Height - 1);
                }
            }

            // Without an icon, the text starts textLeftMargin pixels from the item's left edge.
            int left = r.Left + textLeftMargin;
            object item = Items[e.Index];
            // Icon indexes are looked up by the item object itself, so items that are equal share
            // one entry. Two identical strings, for example, show the same icon.
            if (imageList != null && iconIndexHashTable.Contains(item))
            {
                left = r.Left + iconLeftMargin;
                // This centres the icon vertically with integer division. An item 20 high with
                // 16-pixel images gives Top+2, and an item 17 high gives Top+0.
                int top = r.Top + (r.Height - imageList.ImageSize.Height) / 2;
                // The cast unboxes the stored value, so only an int may be stored there. Any other
                // type throws InvalidCastException here while painting.
                int imageIndex = (int)iconIndexHashTable[item];
                if (Enabled)
                    imageList.DrawImage(g, left, top, imageIndex);
                else
                    DrawUtil.DrawImageDisabled(g, imageList.GetImage(imageIndex), left, top, imageList.ImageSize.Width, imageList.ImageSize.Height);
                // For example, Left 0, IconLeftMargin 2, image width 16 and IconToTextMargin 2 put
                // the text at x = 20. TextLeftMargin is not used when an icon is drawn.
                left += imageList.ImageSize.Width + iconToTextMargin;
            }

            // The checks run in this order. A disabled control always shows gray text, even for
            // the selected item. Otherwise unselected items use ForeColor, and the selected item
            // uses the focused or unfocused selection colour.
            Color textColor = !Enabled ? SystemColors.GrayText : !selected ? ForeColor : Focused ? selectedItemForeColor : selectedItemUnfocusForeColor;
            // The text box spans from the computed left edge to the item's right edge, inset by
            // the top and bottom margins. For bounds from 0 to 16 with margins of 1, the text box
            // runs from 1 to 15.
            Rectangle textRect = Rectangle.FromLTRB(left, r.Top + textTopMargin, r.Right, r.Bottom - textBottomMargin);
            // The text is drawn on one centred line and ends in an ellipsis when too long.
            // NoPrefix makes an ampersand show as itself rather than as a mnemonic underline.
            TextRenderer.DrawText(g, GetItemString(e.Index), Font, textRect, textColor,
                TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
        }

        /// <summary>
        /// Raises PropertyChange and repaints.
        /// </summary>
        protected virtual void OnPropertyChanged(ListBoxExProperty property)
        {
            // The event is raised before Invalidate, so a handler that changes further properties
            // still gets a single repaint.
            if (PropertyChange != null)
                PropertyChange(this, property);
            Invalidate();
        }
        #endregion

        #region Internal and protected methods
        /// <summary>
        /// The text the list shows for the item at index.
        /// </summary>
        protected string GetItemString(int index)
        {
            // GetItemText applies DisplayMember and any formatting of the list, so the text drawn
            // matches what a stock ListBox would show.
            return GetItemText(Items[index]);
        }

        /// <summary>
        /// Lets a designer hand the control the messages it receives at design time.
        /// </summary>
        internal void PassMsg(ref Message m)
        {
            // Runs the message through this control's own WndProc, exactly as if the window had
            // received it.
            WndProc(ref m);
        }
        #endregion

        private void SetMargin(ref int field, int value, ListBoxExProperty property)
        {
            // A negative value is ignored silently, with no exception and no event.
            if (field != value && value >= 0)
            {
                field = value;
                OnPropertyChanged(property);
            }
        }

        private void SetColor(ref Color field, Color value, ListBoxExProperty property)
        {
            // Color equality also compares how a colour was made. A named colour and the same ARGB
            // value built another way are unequal, so setting one after the other still raises the
            // event.
            if (field != value)
            {
                field = value;
                OnPropertyChanged(property);
            }
        }
    }
    #endregion //ListBoxEx Class 
}
