using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel.Design;
using System.Drawing.Design;

namespace SharpLibrary.WinControls
{
    #region Public Enumerations

    /// <summary>
    /// Defines the OfficePanelAlighment enumeration
    /// </summary>
    public enum OfficePanelAlignment
    {
        /// <summary>
        /// Left is the zero value and so the default for an unset alignment.
        /// </summary>
        Left,
        Right,
    }

    /// <summary>
    /// Defines the OfficePanelDisplayMode enumeration
    /// </summary>
    public enum OfficePanelDisplayMode
    {
        /// <summary>
        /// None is the zero value, so an unset display mode shows no header.
        /// </summary>
        None,
        MainHeader,
        SubHeader,
        /// <summary>
        /// Both is its own member, not a flag combination; the enum carries no Flags attribute, so
        /// compare against Both directly.
        /// </summary>
        Both,
    }
    #endregion //Public Enumerations

    #region OfficePanel Supporting Declarations

    /// <summary>
    /// Defines the OfficePanel control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum OfficePanelProperty
    {
        /// <summary>
        /// Members take implicit values in declaration order, so new members belong at the end,
        /// after SubHeaderTextAlign.
        /// </summary>
        HeaderGradientColor,

        SubHeaderGradientColor,

        SubHeaderTopBorderColor,

        SubHeaderBottomBorderColor,

        BorderColor,

        HeaderFont,

        SubHeaderFont,

        /// <summary>
        /// VerticalMargin, HorizontalMargin and IconToTextMargin change layout, so handlers will
        /// likely need to recompute bounds rather than only repaint.
        /// </summary>
        VerticalMargin,

        HorizontalMargin,

        IconToTextMargin,

        /// <summary>
        /// DisplayMode decides which of the header and sub-header members below have a visible
        /// effect.
        /// </summary>
        DisplayMode,

        HeaderText,

        SubHeaderText,

        HeaderTextColor,

        SubHeaderTextColor,

        /// <summary>
        /// Header and sub-header each have their own icon, icon alignment and text alignment, and
        /// each is reported separately.
        /// </summary>
        HeaderIcon,

        SubHeaderIcon,

        HeaderIconAlign,

        SubHeaderIconAlign,

        HeaderTextAlign,

        SubHeaderTextAlign,
    }

    /// <summary>
    /// OfficePanel Delegate for PropertyChange events
    /// </summary>
    public delegate void OfficePanelPropertyChangeEventHandler(OfficePanel officePanel, OfficePanelProperty prop);

    /// <summary>
    /// Defines the SubHeaderIconType
    /// </summary>
    public enum OfficePanelIconType
    {
        /// <summary>
        /// Tells a click handler which icon was hit. Header is the zero value.
        /// </summary>
        Header,
        SubHeader,
    }

    /// <summary>
    /// OfficePanelOnIconClick delegate.
    /// </summary>
    public delegate void OfficePanelIconClickEventHandler(OfficePanel officePanel, Point point, Rectangle iconRect, OfficePanelIconType iconType);
    #endregion //OfficePanel Supporting Declarations

    #region OfficePanel Class
    /// <summary>
    /// A panel with Office style header bars. Its property enums and delegates name it; no file
    /// uses more of it.
    /// </summary>
    [ToolboxItem(true)]
    public class OfficePanel : Panel
    {
    }
    #endregion //OfficePanel Class
}
