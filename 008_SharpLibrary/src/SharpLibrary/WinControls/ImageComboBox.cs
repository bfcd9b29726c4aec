// using directives
using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using SharpLibrary.Designers;
using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
    /// <summary>
    /// A drop down combo box which is able to display a image next to the text
    /// in a combobox item. The imagem may also replace the text in the item using
    /// the DisplayMode property
    /// </summary>
    [Designer(typeof(ImageComboBoxDesigner)), ToolboxItem(true)]
    public class ImageComboBox : ComboBoxBase
    {
        #region Private Variables

        // Width of the preview Box
        private const int PREVIEW_BOX_WIDTH = 16;
        private const int IMAGE_LEFT_MARGIN = 2;
        // delegate reference for raising the PropertyChange event
        ImageComboBoxPropertyChangeEventHandler ew;
        // bitmaps array for images in the combo box
        Bitmap[] bitmapsArray;
        // array of names for the bitmaps
        string[] bitmapsNames;
        // reference to the imagelist the combobox is using
        ImageListEx imageList;
        // flags to track what resources are begin used by the combobox
        bool useImageList;
        // displaymode for the combobox
        ImageComboBoxDisplayMode displayMode;
        // sizemode for the combobox
        ImageComboBoxSizeMode sizeMode;
        // imagemode for the combobox
        ImageComboBoxImageMode imageMode;
        // flag to indicate whether or not to draw a border around the image
        bool drawImageBorder = true;
        // distance from left that text will be drawn
        int textLeftMargin = 3;
        // distance from top that text will be drawn
        int textVerticalMargin = 3;
        #endregion

        #region Constructors

        /// <summary>
        /// Default construtor. Use this if you will be using bitmaps next to the combo items.
        /// setting the Bitmaps and BitmapNames properties.
        /// </summary>
        public ImageComboBox()
        {
            InternalConstructor(null, null, null);
        }

        /// <summary>
        /// Constructor that accepts a ImageListEx as the image holder for the images
        /// </summary>
        /// <param name="imageList">ImageListEx class that holds the image used for this combo box</param>
        public ImageComboBox(ImageListEx imageList)
        {
            InternalConstructor(imageList, null, null);
        }

        /// <summary>
        /// Constructor that accepts a bitmap array and a bitmap name array
        /// </summary>
        /// <param name="bitmapsArray">Bitmap array holding the bitmaps</param>
        /// <param name="bitmapsNames">String array holding the names of each bitmap. This will contain the text for the combo box
        /// items</param>
        public ImageComboBox(Bitmap[] bitmapsArray, string[] bitmapsNames)
        {
            InternalConstructor(null, bitmapsArray, bitmapsNames);
        }

        /// <summary>
        /// Constructor that accepts a Bitmap array, a bitmapName array and a boolean flag to indicate
        /// whether or not the control will be used as a Toolbar button.
        /// </summary>
        /// <param name="bitmapsArray">Bitmap array holding the bitmaps</param>
        /// <param name="bitmapsNames">String array holding the names of each bitmap. This will contain the text for the combo box
        /// items</param>
        /// <param name="toolBarUse">Flag indicating whether or not control will be used as a toolbar</param>
        public ImageComboBox(Bitmap[] bitmapsArray, string[] bitmapsNames, bool toolBarUse)
            : base(toolBarUse)
        {
            InternalConstructor(null, bitmapsArray, bitmapsNames);
        }
        #endregion

        #region Private Methods

        /// <summary>
        /// Internal method that is called by the constructors to setup the different features of the combo box.
        /// </summary>
        /// <param name="list">Reference to a SharpLibrary.WinControls.ImageListEx object</param>
        /// <param name="bitmapsArray">Bitmap array holding the bitmaps this combox will use</param>
        /// <param name="bitmapsNames">Names of the bitmaps in the bitmap array. This names will be displayed in the combo twon items</param>
        private void InternalConstructor(ImageListEx list, Bitmap[] bitmapsArray, string[] bitmapsNames)
        {
            this.DropDownStyle = ComboBoxStyle.DropDownList;
            this.imageList = list;

            if (imageList != null)
            {
                this.useImageList = true;
            }

            if (bitmapsArray != null && bitmapsNames != null && !this.useImageList)
            {
                this.bitmapsArray = bitmapsArray;
                this.bitmapsNames = bitmapsNames;

                for (int i = 0; i < bitmapsArray.Length; i++)
                {
                    this.Items.Add(bitmapsNames[i]);
                }
            }

            if (this.ToolBarUse)
            {
                this.textVerticalMargin = 0;
            }
        }

        /// <summary>
        /// Shared method to calculate the item height depending on size mode, and the fonts of the combo box
        /// </summary>
        private void CalculateItemHeight()
        {
            if (this.sizeMode == ImageComboBoxSizeMode.UseImage && this.imageList != null)
            {
                int extraUnit = 0;
                if (this.imageList.ImageSize.Height % 2 != 0) extraUnit = 1;
                this.ItemHeight = this.imageList.ImageSize.Height + this.textVerticalMargin + extraUnit;
            }
            else if (this.sizeMode == ImageComboBoxSizeMode.UseText)
            {
                // Making this dependent on actual text being used, will
                // provide a small performance boost, because this object will no longer
                // have to subscribe to the TextChanged Event and perform the item size calculation
                // everytime the text is changed... (many times)
                // The down side is that the size will be calculated using sample text and not actual text. Not a big issue.
                string sampleText = "Sample Text";
                Graphics g = Graphics.FromHwnd(this.Handle);
                Size textSize = TextUtil.GetTextSize(g, sampleText, this.Font);
                int extraUnit = 0;
                if (textSize.Height % 2 != 0) extraUnit = 1;
                this.ItemHeight = textSize.Height + this.textVerticalMargin + extraUnit;
            }
        }
        #endregion

        #region Override Methods

        /// <summary>
        /// Calculate the item height when the control is visible
        /// </summary>
        /// <param name="e">Standard EventArgs</param>
        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            if (this.Visible == true)
                CalculateItemHeight();
        }

        /// <summary>
        /// Shared method responsable to draw each item in the combo drop down list
        /// </summary>
        /// <param name="g">Graphics context to draw in</param>
        /// <param name="bounds">Rectangle of the client area of the control</param>
        /// <param name="index">Index of the item being drawn</param>
        /// <param name="selected">Boolean indicating whether or not the item is currently selcted</param>
        /// <param name="editSel">Boolean indicating whether or not the item is currently in edit mode</param>
        protected override void DrawComboBoxItem(Graphics g, Rectangle bounds, int index, bool selected, bool editSel)
        {
            // if the combo box is enabled then let the base function do the drawing (only if enabled)
            if (this.Enabled)
            {
                base.DrawComboBoxItem(g, bounds, index, selected, editSel);
            }

            if (index != -1)
            {
                // Basic values for image size and location
                int vertMargin = this.textVerticalMargin * 2;

                //Force some vertical margin so the image does not get cut off
                if (vertMargin <= 4)
                {
                    vertMargin = 4;
                }

                int xImage = bounds.Left + IMAGE_LEFT_MARGIN;
                int yImage = bounds.Top + (vertMargin / 2);
                int width = PREVIEW_BOX_WIDTH;
                int scrWidth = 0;

                if (editSel == false)
                {
                    xImage += 2;
                    scrWidth = SystemInformation.HorizontalScrollBarArrowWidth + 4;
                }

                bool DoTextDisplay = false;

                // Draw using the bitmapArray, NOT a imagelist
                if (this.useImageList == false && this.bitmapsArray != null && this.bitmapsArray.Length > 0 && index < this.bitmapsArray.Length)
                {
                    if (this.Enabled == true)
                    {
                        g.DrawImage(bitmapsArray[index],
                            xImage,
                            yImage,
                            PREVIEW_BOX_WIDTH,
                            bounds.Height - vertMargin);
                    }
                    else
                    {
                        DrawUtil.DrawImageDisabled(g,
                            bitmapsArray[index],
                            xImage,
                            yImage,
                            PREVIEW_BOX_WIDTH,
                            bounds.Height - vertMargin);
                    }
                    DoTextDisplay = true;
                }
                // Draw the image using a Imagelist
                else if (this.imageList != null && this.useImageList == true && index < this.imageList.Count)
                {
                    if (this.displayMode == ImageComboBoxDisplayMode.ImageAndText)
                    {
                        // If sizemode = ImageComboBoxSizeMode.UseImage 
                        // Then use the width of the image to draw
                        if (this.sizeMode == ImageComboBoxSizeMode.UseImage)
                        {
                            width = this.imageList.ImageSize.Width;
                        }

                        if (this.Enabled == true)
                        {
                            this.imageList.DrawImage(g,
                                new Rectangle(xImage,
                                    yImage,
                                    width,
                                    bounds.Height - vertMargin),
                                index);
                        }
                        else
                        {
                            DrawUtil.DrawImageDisabled(g,
                                this.imageList.GetImage(index),
                                xImage,
                                yImage,
                                width,
                                bounds.Height - vertMargin);
                        }
                    }
                    else
                    {
                        /* ImageComboBoxDisplayMode.ImageOnly */
                        int y = bounds.Top + this.textVerticalMargin;

                        if (editSel == false)
                        {
                            width = bounds.Width - xImage * 2;
                        }
                        else
                        {
                            width = bounds.Width - xImage;
                        }

                        if (this.imageMode == ImageComboBoxImageMode.Center)
                        {
                            if (this.imageList.ImageSize.Width <= bounds.Width - vertMargin)
                            {
                                // Horizontal centering of image
                                xImage += (bounds.Width - (this.imageList.ImageSize.Width + scrWidth)) / 2;
                                width = this.imageList.ImageSize.Width;
                            }
                        }

                        if (this.Enabled == true)
                        {
                            if (this.imageMode == ImageComboBoxImageMode.StretchWidth)
                            {
                                Bitmap bitmap = new Bitmap(this.imageList.GetImage(index));
                                DrawUtil.DrawStrechedBitmap(g,
                                    new Rectangle(xImage, yImage,
                                        width,
                                        bounds.Height - vertMargin),
                                    bitmap);
                                bitmap.Dispose();
                            }
                            else
                            {
                                imageList.DrawImage(g,
                                    new Rectangle(xImage, yImage,
                                        width,
                                        bounds.Height - vertMargin),
                                    index);
                            }
                        }
                        else
                        {
                            xImage -= IMAGE_LEFT_MARGIN;
                            DrawUtil.DrawImageDisabled(g, this.imageList.GetImage(index),
                                xImage, y, width,
                                bounds.Height - vertMargin);
                        }

                    }
                    DoTextDisplay = true;
                }

                // If specified, draw a border around the image
                if (drawImageBorder == true)
                {
                    // Only draw the border if there is an image to draw...
                    if (DoTextDisplay == true)
                    {
                        if (this.Enabled == true)
                        {
                            g.DrawRectangle(Pens.Black, new Rectangle(xImage - 1,
                                yImage - 1, width + 1, bounds.Height - vertMargin + 1));
                        }
                        else
                        {
                            g.DrawRectangle(SystemPens.ControlDark, new Rectangle(xImage - 1,
                                yImage - 1, width + 1, bounds.Height - vertMargin + 1));
                        }
                    }
                }

                // Only if display mode is ImageAndText will this part of the function execute
                if (this.displayMode == ImageComboBoxDisplayMode.ImageAndText)
                {
                    // Adjust to center of the item for Y location of text
                    Size textSize = TextUtil.GetTextSize(g, Items[index].ToString(), this.Font);
                    int yText = bounds.Top + (bounds.Height - textSize.Height) / 2;

                    Color tempColor = this.ForeColor;

                    if (this.Enabled == false)
                    {
                        tempColor = DisableTextColor;
                    }

                    Brush text = new SolidBrush(tempColor);

                    // Draw the text next to the image
                    try
                    {
                        g.DrawString(Items[index].ToString(), Font, text, new Point(xImage + width + this.textLeftMargin, yText));
                    }
                    finally
                    {
                        if (text != null)
                            text.Dispose();
                    }
                }
            }
        }

        /// <summary>
        /// Method responsable of drawing the disable ImageComboBox.
        /// </summary>
        protected override void DrawDisableState()
        {
            base.DrawDisableState();
            Graphics g = Graphics.FromHwnd(this.Handle);
            Rectangle rec = this.ClientRectangle;
            int border = 3;
            rec = new Rectangle(rec.Left + border,
                rec.Top + border,
                rec.Width - (border + SystemInformation.VerticalScrollBarWidth),
                rec.Height - (border * 2));
            DrawComboBoxItem(g, rec, this.SelectedIndex, false, true);
            g.Dispose();
        }
        #endregion

        #region OnRaise Methods

        /// <summary>
        /// Called when a property in the ImageComboBox is changed. 
        /// </summary>
        protected virtual void OnPropertyChanged(ImageComboBoxProperty property)
        {
            if (ew != null)
            {
                ew(this, property);
            }
            this.Invalidate();
        }
        #endregion

        #region Public Properties

        /// <summary>
        /// Hides the DropDownStyle property inherited from the ComboBox (always ComboBoxStyle.DropDownList)
        /// </summary>
        [Browsable(false),
        Description("DropDownStyle for the ImageComboBox. Always DropDownList"),
        DefaultValue(typeof(ComboBoxStyle), "DropDownList")]
        new public ComboBoxStyle DropDownStyle
        {
            get { return base.DropDownStyle; }
            set
            {
                // Do not allow user to really change the combo box style
                if (value == ComboBoxStyle.DropDownList)
                    base.DropDownStyle = value;
            }
        }

        /// <summary>
        /// DisplayMode for the items in the combobox
        /// </summary>
        [Category("ComboBox Properties"),
        Description("DisplayMode currently in use"),
        DefaultValue(typeof(ImageComboBoxDisplayMode), "ImageAndText"),
        Localizable(true)]
        public ImageComboBoxDisplayMode DisplayMode
        {
            get
            {
                return this.displayMode;
            }
            set
            {
                if (this.displayMode != value)
                {
                    this.displayMode = value;
                    OnPropertyChanged(ImageComboBoxProperty.ImageComboBoxDisplayMode);
                }
            }
        }

        /// <summary>
        /// Sizemode for the items in the combo box
        /// </summary>
        [Category("ComboBox Properties"),
        Description("SizeMode currently in use"),
        DefaultValue(typeof(ImageComboBoxSizeMode), "UseText"),
        Localizable(true)]
        public ImageComboBoxSizeMode SizeMode
        {
            get
            {
                return this.sizeMode;
            }
            set
            {
                if (this.sizeMode != value)
                {
                    this.sizeMode = value;
                    CalculateItemHeight();
                    OnPropertyChanged(ImageComboBoxProperty.ImageComboBoxSizeMode);
                }
            }
        }

        /// <summary>
        /// ImageMode for the image in each item of the combo box.
        /// </summary>
        [Category("ComboBox Properties"),
        Description("ImageMode currently in use"),
        DefaultValue(typeof(ImageComboBoxImageMode), "Center"),
        Localizable(true)]
        public ImageComboBoxImageMode ImageMode
        {
            get
            {
                return this.imageMode;
            }
            set
            {
                if (this.imageMode != value)
                {
                    this.imageMode = value;
                    OnPropertyChanged(ImageComboBoxProperty.ImageComboBoxImageMode);
                }
            }
        }

        /// <summary>
        /// Boolean flag to indicate whether to draw a border around the image or not
        /// </summary>
        [Category("ComboBox Properties"),
        Description("Flag to indicate whether or not to draw a border around the image"),
        DefaultValue(true), Localizable(true)]
        public bool DrawImageBorder
        {
            get
            {
                return this.drawImageBorder;
            }
            set
            {
                if (this.drawImageBorder != value)
                {
                    this.drawImageBorder = value;
                    OnPropertyChanged(ImageComboBoxProperty.DrawImageBorder);
                }
            }
        }

        /// <summary>
        /// Index of the selected item in the combo box
        /// </summary>
        [Category("ComboBox Properties"),
        Description("Index of the items currently selected in the combobox"),
        DefaultValue(-1),
        Localizable(true)]
        public override int SelectedIndex
        {
            get { return base.SelectedIndex; }
            set
            {
                if (value < this.Items.Count)
                    base.SelectedIndex = value;
            }
        }

        /// <summary>
        /// Image list for the combo box
        /// </summary>
        [Category("ComboBox Properties"),
        Description("ImageListEx for the images in the combobox"),
        DefaultValue(null), Localizable(true)]
        public ImageListEx ImageList
        {
            get
            {
                return this.imageList;
            }
            set
            {
                this.imageList = value;
                if (this.imageList != null)
                {
                    this.useImageList = true;
                    CalculateItemHeight();
                    OnPropertyChanged(ImageComboBoxProperty.ImageList);
                }
            }
        }

        /// <summary>
        /// Distance in pixels to raw the text from the top
        /// </summary>
        [Category("ComboBox Properties"),
        Description("Top and bottom margin between the text and the border of the item"),
        DefaultValue(3),
        Localizable(true)]
        public int TextVerticalMargin
        {
            get
            {
                return this.textVerticalMargin;
            }
            set
            {
                this.textVerticalMargin = value;
                CalculateItemHeight();
                OnPropertyChanged(ImageComboBoxProperty.TextVerticalMargin);
            }
        }

        /// <summary>
        /// Distance in pixels to draw the text from the left. Used with the
        /// function DrawComboBoxItem.
        /// </summary>
        [Category("ComboBox Properties"),
        Description("Left margin between the text and the left edge of the item"),
        DefaultValue(3),
        Localizable(true)]
        public int TextLeftMargin
        {
            get
            {
                return this.textLeftMargin;
            }
            set
            {
                this.textLeftMargin = value;
                this.OnPropertyChanged(ImageComboBoxProperty.TextLeftMargin);
            }
        }

        /// <summary>
        /// Reference to the Bitmap Array being used if a ImageList is not being used
        /// </summary>
        [Browsable(false),
        DefaultValue(null)]
        public Bitmap[] Bitmaps
        {
            get
            {
                return this.bitmapsArray;
            }
            set
            {
                this.bitmapsArray = value;
            }
        }

        /// <summary>
        /// Reference to the Bitmap names array.
        /// NOTE: Only of use if a ImageList is not being used
        /// </summary>
        [Browsable(false),
        DefaultValue(null)]
        public string[] BitmapNames
        {
            get
            {
                return this.bitmapsNames;
            }
            set
            {
                this.bitmapsNames = value;

                if (this.bitmapsNames != null)
                {
                    for (int i = 0; i < this.bitmapsNames.Length; i++)
                    {
                        this.Items.Add(bitmapsNames[i]);
                    }
                }
            }
        }
        #endregion

        #region Public Events
        /// <summary>
        /// Event that is raised when a property in this object is changed
        /// </summary>
        [Category("ImageComboBox Events"),
        Description("Raised when a ImageComboBoxProperty changes")]
        public event SharpLibrary.WinControls.ImageComboBoxPropertyChangeEventHandler PropertyChange
        {
            add { ew += value; }
            remove { ew -= value; }
        }
        #endregion
    }
}
