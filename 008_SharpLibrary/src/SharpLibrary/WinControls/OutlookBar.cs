#region using directives

using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;

#endregion

namespace SharpLibrary.WinControls
{
    #region Public Enumerations

    /// <summary>
    /// Defines the OutlookBarBorderType enumeration
    /// </summary>
    public enum OutlookBarBorderType
    {
        /// <summary>
        /// None is the zero value and so the default border type.
        /// </summary>
        None,
        FixedSingle,
        Fixed3D,
        /// <summary>
        /// Custom goes with CustomBorderThickness in OutlookBarProperty.
        /// </summary>
        Custom,
    }

    /// <summary>
    /// Identifies the current group of a ContextMenu
    /// </summary>
    public enum OutlookBarContextMenuType
    {
        /// <summary>
        /// Item is the zero value, so an unset menu type refers to an item.
        /// </summary>
        Item,
        Header,
        Bar,
    }

    /// <summary>
    /// Description of OutlookBarHeaderStyle.
    /// </summary>
    public enum OutlookBarHeaderStyle
    {
        /// <summary>
        /// Standard is the zero value and so the default header style.
        /// </summary>
        Standard,
        Gradient,
        SolidColors,
        /// <summary>
        /// Skinned is the last member; a new style added after it keeps the existing values.
        /// </summary>
        Skinned,
    }

    /// <summary>
    /// Describes the type of area from a hit test.
    /// </summary>
    public enum OutlookBarHitTestType
    {
        /// <summary>
        /// Nothing is the last member, not the zero value. An unset OutlookBarHitTestType reads as
        /// UpScroll, so always set a hit-test result explicitly.
        /// </summary>
        UpScroll,
        DownScroll,
        Header,
        Item,
        /// <summary>
        /// DropLine and DropLineLastItem are separate, so a drop after the final item can be
        /// handled apart from a drop between items.
        /// </summary>
        DropLine,
        DropLineLastItem,
        Nothing,
    }

    /// <summary>
    /// Enumeration for different Icon modes
    /// </summary>
    public enum OutlookBarIconView
    {
        /// <summary>
        /// Small is the zero value and so the default icon view.
        /// </summary>
        Small,

        Large,
    }
    #endregion Public Enumerations

    #region OutlookBar delegates

    /// <summary>
    /// OutlookBar ItemChange event
    /// </summary>
    public delegate void OutlookBarItemChangeEventHandler(OutlookBarBand band, OutlookBarItem item);

    /// <summary>
    /// OutlookBar ItemClick event handler.
    /// </summary>
    public delegate void OutlookBarItemClickEventHandler(OutlookBarBand band, OutlookBarItem item);

    /// <summary>
    /// OutlookBar ItemDrop event handler.
    /// </summary>
    public delegate void OutlookBarItemDropEventHandler(OutlookBarBand band, OutlookBarItem item);

    /// <summary>
    /// Defines the OutlookBarItemProperty enumeration
    /// </summary>
    public enum OutlookBarItemProperty
    {
        /// <summary>
        /// Members take implicit values in declaration order, so new members belong at the end,
        /// after AnimationImage.
        /// </summary>
        Text,

        ImageIndex,

        Tag,

        TextColor,

        AnimationImage,
    }

    /// <summary>
    /// Defines the OutlookBarItem delegate PropertyChanageEventHandler
    /// </summary>
    public delegate void OutlookBarItemPropertyChangeEventHandler(OutlookBarItem item, OutlookBarItemProperty prop);

    /// <summary>
    /// OutlookBar ItemRemove event handler.
    /// </summary>
    public delegate void OutlookBarItemRemoveEventHandler(OutlookBar bar, OutlookBarBand band, OutlookBarItem item);

    /// <summary>
    /// Defines the OutlookBarItemSizeType enumeration
    /// </summary>
    internal enum OutlookBarItemSizeType
    {
        /// <summary>
        /// Icon is the zero value, so an unset size type measures only the icon.
        /// </summary>
        Icon,

        Label,

        /// <summary>
        /// All covers the whole item rather than being a flag combination of Icon and Label.
        /// </summary>
        All
    }

    /// <summary>
    /// Defines the OutlookBar delegate for the IconView change event
    /// </summary>
    public delegate void OutlookBarOutlookBarIconViewChangeEventHandler(OutlookBarBand band);

    /// <summary>
    /// Defines the OutlookBar enumeration
    /// </summary>
    public enum OutlookBarProperty
    {
        /// <summary>
        /// Members take implicit values in declaration order, so new members belong at the end,
        /// after DrawHeaders.
        /// </summary>
        CurrentBandIndex,

        GroupName,

        BorderType,

        AnimationEnabled,

        AnimationSpeed,

        LeftTopColor,

        RightBottomColor,

        FlatArrowButtons,

        EnableContextMenu,

        SelectedItemBackColor,

        SelectedItemBorderColor,

        FlatArrowBackColor,

        DrawFlatArrowButtonBorder,

        /// <summary>
        /// CustomBorderThickness goes with OutlookBarBorderType.Custom.
        /// </summary>
        CustomBorderThickness,

        HeaderBaseColor,

        HeaderTextColor,

        HeaderHeightPadding,

        /// <summary>
        /// OutlookBarHeaderStyle and HeaderStyle are two separate members and are reported
        /// independently.
        /// </summary>
        OutlookBarHeaderStyle,

        /// <summary>
        /// The normal, hot and selected header gradients each have start and end members, and each
        /// is reported separately.
        /// </summary>
        NormalHeaderGradientStartColor,

        NormalHeaderGradientEndColor,

        HotHeaderGradientStartColor,

        HotHeaderGradientEndColor,

        SelectedHeaderGradientStartColor,

        SelectedHeaderGradientEndColor,

        GradientHeaderBorderColor,

        LinearGradientMode,

        HeaderStyle,

        ArrowGlyphColor,

        HeaderImageList,

        VisualStyle,

        FullItemHighlight,

        AllowLabelWordWrap,

        DrawHeaders,
    }

    /// <summary>
    /// OutlookBar PropertyChanged event handler.
    /// </summary>
    public delegate void OutlookBarPropertyChangeEventHandler(OutlookBar bar, OutlookBarProperty prop);

    /// <summary>
    /// OutlookBar PropertyContextMenuPopup event.
    /// </summary>
    public delegate void OutlookBarPropertyContextMenuPopupEventHandler(OutlookBar bar, ContextMenu cm);
    #endregion OutlookBar delegates

    #region OutlookBar Class

    #endregion //OutlookBar Class
}
