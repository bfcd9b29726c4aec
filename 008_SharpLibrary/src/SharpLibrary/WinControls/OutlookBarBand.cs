/*
 * Declares the enum naming each OutlookBarBand property whose change is reported, and the handler
 * type that receives the band and the changed property.
 */
#region using directives

using System.ComponentModel.Design;
using System.Drawing.Drawing2D;
using System.Drawing.Design;
using System.Drawing.Imaging;
using System.Windows.Forms;

#endregion

namespace SharpLibrary.WinControls
{
    #region Public Declarations

    /// <summary>
    /// OutlookBarBand delegate for Property change events
    /// </summary>
    public delegate void OutlookBarBandPropertyChangeEventHandler(OutlookBarBand band, OutlookBarBandProperty prop);

    /// <summary>
    /// Defines the OutlookBarBandProperty enumeration
    /// </summary>
    public enum OutlookBarBandProperty
    {
        /// <summary>
        /// Values are implicit and count up from 0 in declaration order, so inserting a member
        /// renumbers every member after it.
        /// </summary>
        Control,

        SmallImageList,

        LargeImageList,

        BackColor,

        ForeColor,

        BackgroundImage,

        LinearGradientMode,

        GradientStartColor,

        GradientEndColor,

        SelectedItemBackColor,

        SelectedItemBorderColor,

        FlatArrowBackColor,

        DrawFlatArrowButtonBorder,

        DropLineColor,
    }
    #endregion //Public Declarations
}
