using System;
using System.Drawing;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    #region ImageListEx Supporting Stuff

    /// <summary>
    /// Enumeration containing the different properties of ImageListEx that
    /// raise a PropertyChanged event when changed
    /// </summary>
    public enum ImageListExProperty
    {
        /// <summary>
        /// The ImageSize Property
        /// </summary>
        ImageSize,

        /// <summary>
        /// The Image Property
        /// </summary>
        Image,

        /// <summary>
        /// The TransparentColor Property
        /// </summary>
        TransparentColor,

        /// <summary>
        /// StripOrientation has no summary of its own. It takes the next implicit value after
        /// TransparentColor, so inserting a member above it would renumber it for any code that
        /// stores the number.
        /// </summary>
        StripOrientation,
    }

    /// <summary>
    /// Defines the directions in which an image is stretched
    /// </summary>
    public enum ImageStretchMode
    {
        /// <summary>
        /// None is the zero value, so a field of this type that is never set means no stretching.
        /// </summary>
        None,

        /// <summary>
        /// Horizontal and Vertical each stretch in one direction only.
        /// </summary>
        Horizontal,

        Vertical,

        /// <summary>
        /// Both is its own member, not a flag combination; the enum carries no Flags attribute, so
        /// compare against Both directly.
        /// </summary>
        Both,
    }

    #endregion //ImageListEx SupportingStuff

    #region ImageListEx Class

    /// <summary>
    /// ImageListEx Delegate for PropertyChanged event
    /// </summary>
    public delegate void ImageListExPropertyChangedHandler(ImageListEx imageList, ImageListExProperty prop);

    #endregion //ImageListEx Class
}
