using System;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;

namespace SharpLibrary.WinControls
{
    #region Public Enumerations

    /// <summary>
    /// Defines the Display Mode of ImageComboBox
    /// </summary>
    public enum ImageComboBoxDisplayMode
    {
        /// <summary>
        /// Image and text are shown
        /// </summary>
        ImageAndText,
        /// <summary>
        /// Only images are shown, text is hidden
        /// </summary>
        ImageOnly,
    }

    /// <summary>
    /// Defines the Size Mode of ImageComboBox
    /// </summary>
    public enum ImageComboBoxSizeMode
    {
        /// <summary>
        /// The ComboBox is sized by the hieght of the font
        /// </summary>
        UseText,
        /// <summary>
        /// The Combobox is sized by the size of the image
        /// </summary>
        UseImage,
    }

    /// <summary>
    /// Defines the Image Mode of ImageComboBox
    /// </summary>
    public enum ImageComboBoxImageMode
    {
        /// <summary>
        /// Image is Centered within the Image Zone
        /// </summary>
        Center,

        /// <summary>
        /// Image is Stretch its width to fill the Image Zone
        /// </summary>
        StretchWidth,
    }
    #endregion //Public Enumerations

    #region ImageComboBox Class

    /// <summary>
    /// ImageComboBox Delegate for PropertyChange event
    /// </summary>
    public delegate void ImageComboBoxPropertyChangeEventHandler(ImageComboBox cb, ImageComboBoxProperty prop);

    /// <summary>
    /// Defines the ImageComboBox control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum ImageComboBoxProperty
    {
        /// <summary>
        /// Defines how the items are drawn in ImageComboBox (Image + Text or just Text)
        /// </summary>
        ImageComboBoxDisplayMode,

        /// <summary>
        /// Defines how the ImageComboBox is sized (by its text or by the image being displayed)
        /// </summary>
        ImageComboBoxSizeMode,

        /// <summary>
        /// Defines how the image is displayed (centered or stretched to fill image zone)
        /// </summary>
        ImageComboBoxImageMode,

        /// <summary>
        /// Defines if a border will be drawn at the image zone when an item is hot/highlighted
        /// </summary>
        DrawImageBorder,

        /// <summary>
        /// Defines the image list to use for the combobox items
        /// </summary>
        ImageList,

        /// <summary>
        /// Defines the margin for drawing the item text
        /// </summary>
        TextLeftMargin,

        /// <summary>
        /// Defines the vertical margin for drawing the text and image
        /// </summary>
        TextVerticalMargin,
    }

    #endregion //ImageComboBox Class
}
