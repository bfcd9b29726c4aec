#region Using directives

using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Media;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using SharpLibrary.Drawing.Text;

#endregion

namespace SharpLibrary.WinControls
{
    #region Supporting Declarations

    /// <summary>
    /// Describes the way PopupInfo animates when it is shown and hidden.
    /// </summary>
    public enum PopupInfoAnimationStyle
    {
        /// <summary>
        /// PopupInfo will animate rolling.
        /// </summary>
        Rolling,

        /// <summary>
        /// PopupInfo will animate fading.
        /// </summary>
        Fading,
    }

    /// <summary>
    /// Describes the different types of look for the backround of the PopupInfo
    /// </summary>
    public enum PopupInfoBackgroundStyle
    {
        /// <summary>
        /// Solid color background
        /// </summary>
        Solid,

        /// <summary>
        /// Gradient look color background
        /// </summary>
        Gradient,
    }

    #region PopupInfo Properties Declaration

    /// <summary>
    /// Defines the PopupInfo properties that raise a PropertyChange event when changed
    /// </summary>
    public enum PopupInfoProperty
    {
        /// <summary>
        /// BorderStyleEx has no summary and is the zero value of this enum. Members take implicit
        /// values in declaration order, so new members belong at the end, after TopMost.
        /// </summary>
        BorderStyleEx,

        /// <summary>
        /// Title Property that fires the PropertyChanged event when it is changed
        /// </summary>
        Title,

        /// <summary>
        /// Content Property that fires the PropertyChanged event when it is changed
        /// </summary>
        Content,

        /// <summary>
        /// DisplaySpan Property that fires the PropertyChanged event when it is changed
        /// </summary>
        DisplaySpan,

        /// <summary>
        /// HideSpan Property that fires the PropertyChange event when it is changed
        /// </summary>
        HideSpan,

        /// <summary>
        /// VisibleSpan Property that fires the PropertyChange event when it is changed
        /// </summary>
        VisibleSpan,

        /// <summary>
        /// BackgroundStyle Property that fires the PropertyChange event when it is changed
        /// </summary>
        BackgroundStyle,

        /// <summary>
        /// Icon Property that fires the PropertyChange event when it is changed
        /// </summary>
        Icon,

        /// <summary>
        /// IconPosition Property that fires the PropertyChange event when it is changed
        /// </summary>
        IconPosition,

        /// <summary>
        /// TitleRectangle Property that fires the PropertyChanged event when it is changed
        /// </summary>
        TitleRectangle,

        /// <summary>
        /// ContentRectangle Property that fires the PropertyChanged event when it is changed
        /// </summary>
        ContentRectangle,

        /// <summary>
        /// TitleFont Property that fires the PropertyChanged event when it is changed
        /// </summary>
        TitleFont,

        /// <summary>
        /// TitleNormalColor Property that fires the PropertyChanged event when it is changed
        /// </summary>
        TitleNormalColor,

        /// <summary>
        /// TitleHotColor Property that fires the PropertyChange event when it is changed
        /// </summary>
        TitleHotColor,

        /// <summary>
        /// ContentFont Property that fires the PropertyChanged event when it is changed
        /// </summary>
        ContentFont,

        /// <summary>
        /// ContentNormalColor Property that fires the PropertyChanged event when it is changed
        /// </summary>
        ContentNormalColor,

        /// <summary>
        /// ContentHotColor Property that fires the PropertyChanged event when it is changed
        /// </summary>
        ContentHotColor,

        /// <summary>
        /// CloseButtonImageList Property that fires the PropertyChanged event when it is changed
        /// </summary>
        CloseButtonImageList,

        /// <summary>
        /// CloseButtonPos Property that fires the PropertyChanged event when it is changed
        /// </summary>
        CloseButtonPos,

        /// <summary>
        /// AllowTitleHotText Property that fires the PropertyChanged event when it is changed
        /// </summary>
        AllowTitleHotText,

        /// <summary>
        /// AllowContentHotText Property that fires the PropertyChanged event when it is changed
        /// </summary>
        AllowContentHotText,

        /// <summary>
        /// AnimationStyle Property that fires the PropertyChange event when it is changed
        /// </summary>
        AnimationStyle,

        /// <summary>
        /// PopupBackgroundImage Property that fires the PropertyChange event when it is changed
        /// </summary>
        PopupBackgroundImage,

        /// <summary>
        /// LinearGradient Property that fires the PropertyChange event when it is changed
        /// </summary>
        LinearGradientMode,

        /// <summary>
        /// UnderlineHotTitle Property that fires the PropertyChange event when it is changed
        /// </summary>
        UnderlineHotTitle,

        /// <summary>
        /// UnderlineHotContent Property that fires the PropertyChange event when it is changed
        /// </summary>
        UnderlineHotContent,

        /// <summary>
        /// StayVisibleOnMouseOver Property that fires the PropertyChanged event when it is changed
        /// </summary>
        StayVisibleOnMouseOver,

        /// <summary>
        /// ReShowOnMouseOver Property that fires the PropertyChanged event when it is changed
        /// </summary>
        ReShowOnMouseOver,

        /// <summary>
        /// PlaySound Property that fires the PropertyChange event when it is changed
        /// </summary>
        PlaySound,

        /// <summary>
        /// SoundFilePath Property that fires the PropertyChange event when it is changed
        /// </summary>
        SoundFilePath,

        /// <summary>
        /// SoundStream Property that fires the PropertyChange event when it is changed
        /// </summary>
        SoundStream,

        /// <summary>
        /// Style Property that fires the PropertyChange event when it is changed
        /// </summary>
        Style,

        /// <summary>
        /// BackgroundGradientColor Property that fires the PropertyChanged event when it is changed
        /// </summary>
        BackgroundGradientColor,

        /// <summary>
        /// HeaderGradientColor Property that fires the PropertyChange event when it is changed
        /// </summary>
        HeaderGradientColor,

        /// <summary>
        /// OfficeBorderColor Property that fires the PropertyChange event when it is changed
        /// </summary>
        OfficeBorderColor,

        /// <summary>
        /// Moveable Property that fires the PropertyChange event when it is changed
        /// </summary>
        Moveable,

        /// <summary>
        /// Opacity Property that fires the PropertyChanged event when it is changed
        /// </summary>
        Opacity,

        /// <summary>
        /// TopMost Property that fires the PropertyChanged event when it is changed
        /// </summary>
        TopMost,
    }

    /// <summary>
    /// PopupInfo Delegate for PropertyChange event
    /// </summary>
    public delegate void PopupInfoPropertyChangedHandler(PopupInfo popupInfo, PopupInfoProperty prop);

    #endregion //PopupInfo Properties Declaration

    /// <summary>
    /// Describes the different states that the PopupInfo can be in.
    /// </summary>
    internal enum PopupInfoState
    {
        /// <summary>
        /// PopupInfo is in the process of showing.
        /// </summary>
        Showing,

        /// <summary>
        /// PopupInfo is in the process of hiding.
        /// </summary>
        Hiding,

        /// <summary>
        /// PopupInfo is visible and is not in the process of showing or hiding.
        /// </summary>
        Visible,

        /// <summary>
        /// PopupInfo is hidden.
        /// </summary>
        Hidden,
    }

    /// <summary>
    /// Describes the way the PopupInfo control looks.
    /// </summary>
    public enum PopupInfoStyle
    {
        /// <summary>
        /// Standard PopupInfo look
        /// </summary>
        Standard,

        /// <summary>
        /// Office2003 PopupInfo look
        /// </summary>
        Office2003,
    }
    #endregion //Supporting Declarations

    #region PopupInfo Class
    /// <summary>
    /// A small window that pops up to show a message. Its property enum and delegate name it;
    /// no file uses more of it.
    /// </summary>
    public class PopupInfo : Form
    {
    }
    #endregion //PopupInfo Class
}
