using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;

namespace SharpLibrary.WinControls
{
    #region Public Enumerations

    /// <summary>
    /// NavigationBar delegate for PropertyChange event
    /// </summary>
    public delegate void NavigationBarPropertyChangeEventHandler(NavigationBar navBar, NavigationBarProperty prop);

    /// <summary>
    /// Defines the NavigationBar properties that raise a PropertyChange event when changed
    /// </summary>
    [Description("Defines the properties that raise a PropertyChange event for the NavigationBar when changed")]
    public enum NavigationBarProperty
    {
        /// <summary>
        /// Dock is reported as a NavigationBar property change as well as through the usual Control
        /// events, so a handler may see both.
        /// </summary>
        Dock,

        /// <summary>
        /// Defines the NavBar BackColor property that raise PropertyChanged event when changed
        /// </summary>
        BackColor,

        /// <summary>
        /// Members take implicit values in declaration order, so new members belong at the end,
        /// after HideFooter.
        /// </summary>
        PanelButtonHeight,

        SmallImageList,

        /// <summary>
        /// LargeImageList and SmallImageList are reported separately, so a handler that draws icons
        /// must watch both.
        /// </summary>
        LargeImageList,
        /// <summary>
        /// The four gradient colors cover the normal, hot, selected and hot-selected button states,
        /// and each is reported on its own.
        /// </summary>
        NormalGradientColor,

        HotGradientColor,

        SelectedGradientColor,

        HotSelectedGradientColor,

        BorderColor,

        /// <summary>
        /// Defines the Height property of the NavBar Header that raise PropertyChanged event when changed
        /// </summary>
        HeaderHeight,

        HeaderFont,

        HeaderGradientColor,

        HeaderBorderColor,

        HeaderTextColor,

        /// <summary>
        /// The gripper gradient and its three square colors are separate members, so a handler that
        /// redraws the gripper must watch all four.
        /// </summary>
        GripperGradientColor,

        GripperTopSquareColor,

        GripperMiddleSquareColor,

        GripperBottomSquareColor,

        /// <summary>
        /// FooterSettings and HideFooter are separate members; a handler that lays out the footer
        /// should react to both.
        /// </summary>
        FooterSettings,

        ShowTooltips,

        AllowSubPanelResizing,

        /// <summary>
        /// AutomaticPanelButtonVisibility and AllowSubPanelResizing change layout rather than
        /// color, so handlers will likely need to recompute sizes, not just repaint.
        /// </summary>
        AutomaticPanelButtonVisibility,

        HideFooter,
    }

    /// <summary>
    /// NavigationBar delegate for SelectedPanelIndexChange event
    /// </summary>
    public delegate void NavigationBarSelectedPanelIndexChangeEventHandler(NavigationBar bar, int panelIndex);

    /// <summary>
    /// Specifies the structure Items of NavigationBar
    /// </summary>
    internal enum NavigationBarItem
    {
        /// <summary>
        /// None is the zero value, so an unset hit-test result means the point is not on the bar.
        /// </summary>
        None,              // Point not on NavigationBar

        Header,            // In HeaderText area

        Gripper,           // In Gripper area

        PanelButton,       // In CaptionBarButton area

        /// <summary>
        /// Chevron is its own hit area, distinct from PanelButton.
        /// </summary>
        Chevron,           // In Chevron area

        Footer,            // In NavigationBarFooter area

        /// <summary>
        /// FooterIcon is tested as a separate area from Footer, so a point on the icon reports
        /// FooterIcon rather than Footer.
        /// </summary>
        FooterIcon,        // In FooterIcon area
    }
    #endregion //Public Enumerations

    #region NavigationPanel Supporting Stuff

    /// <summary>
    /// Defines the NavigationPanel properties that raise a PropertyChange event when changed
    /// </summary>
    [Description("Defines the properties that raise a PropertyChange event for the NavigationPanel when changed")]
    public enum NavigationPanelProperty
    {
        /// <summary>
        /// Defines the NavigationPanel LargeImageIndex property that raise PropertyChanged event when changed
        /// </summary>
        LargeImageIndex,

        /// <summary>
        /// Defines the NavigationPanel SmallImageIndex property that raise PropertyChanged event when changed
        /// </summary>
        SmallImageIndex,

        /// <summary>
        /// Defines the NavigationPanel PanelButtonVisible property that raise PropertyChanged event when changed
        /// </summary>
        ShowPanelButton,

        /// <summary>
        /// Defines the NavigationPanel Title property that raise PropertyChanged event when changed
        /// </summary>
        Title,

        /// <summary>
        /// Defines the NavigationPanel SubPanelsInsertSizingMode property that raise PropertyChanged event when changed
        /// </summary>
        SubPanelsInsertSizingMode,

        /// <summary>
        /// Defines the NavigationPanel Active property that raise PropertyChanged event when changed
        /// </summary>
        Active,

        /// <summary>
        /// Defines the NavigationPanel Tooltip property that raise PropertyChanged event when changed
        /// </summary>
        Tooltip,

        /// <summary>
        /// Defines the NavigationPanel SubPanelsMouseSizingMode property that raise PropertyChanged event when changed
        /// </summary>
        SubPanelsMouseSizingMode,

        /// <summary>
        /// TitleColor and TitleFont have no summaries. Their values follow Tooltip and
        /// SubPanelsMouseSizingMode in declaration order.
        /// </summary>
        TitleColor,

        /// <summary>
        /// TitleFont is reported separately from Title, so a handler that measures the title text
        /// must watch both.
        /// </summary>
        TitleFont,
        /// <summary>
        /// UseMnemonics changes how the title text is read, so handlers that draw the title should
        /// react to it as well.
        /// </summary>
        UseMnemonics,
    }

    /// <summary>
    /// NavigationPanel Delegate for PropertyChange event
    /// </summary>
    public delegate void NavigationPanelPropertyChangeEventHandler(NavigationPanel panel, NavigationPanelProperty prop);
    #endregion //NavigationPanel Supporting Stuff

    #region NavigationSubPanel Supporting Stuff

    /// <summary>
    /// Defines the NavigationSubPanel properties that raise a PropertyChange event when changed
    /// </summary>
    [Description("Defines the properties that raise a PropertyChange event for the NavigationSubPanel when changed")]
    public enum NavigationSubPanelProperty
    {
        /// <summary>
        /// Defines the SubPanel ShowHeader property that raise PropertyChanged event when changed
        /// </summary>
        ShowHeader,

        /// <summary>
        /// Defines the SubPanel HeaderHeight property that raise PropertyChanged event when changed
        /// </summary>
        HeaderHeight,

        /// <summary>
        /// Defines the SubPanel DividerHeight property that raise PropertyChanged event when changed
        /// </summary>
        DividerHeight,

        /// <summary>
        /// Defines the SubPanel DividerColor property that raise PropertyChanged event when changed
        /// </summary>
        DividerColor,

        /// <summary>
        /// Defines the SubPanel Title property that raise PropertyChanged event when changed
        /// </summary>
        Title,

        /// <summary>
        /// The header border and gradient colors are separate members, so a handler that repaints
        /// the header must watch all three.
        /// </summary>
        HeaderTopBorderColor,

        HeaderBottomBorderColor,

        HeaderGradientColor,

        /// <summary>
        /// Defines the SubPanel TitleColor property that raise PropertyChanged event when changed
        /// </summary>
        TitleColor,

        /// <summary>
        /// Defines the SubPanel TitleFont property that raise PropertyChanged event when changed
        /// </summary>
        TitleFont,

        /// <summary>
        /// BackGradientColor has no summary and takes the next implicit value after TitleFont.
        /// </summary>
        BackGradientColor,

        /// <summary>
        /// MinimumHeight is the last member, so new members added after it keep the existing
        /// values.
        /// </summary>
        MinimumHeight,
    }

    /// <summary>
    /// NavigationSubPanel Delegate for PropertyChange event
    /// </summary>
    public delegate void NavigationSubPanelPropertyChangeEventHandler(NavigationSubPanel subPanel, NavigationSubPanelProperty prop);
    #endregion //NavigationSubPanel Supporting Stuff

    #region NavigationBar class

    #endregion //NavigationBar class

    #region NavigationPanel class

    #endregion //NavigationPanel class

    #region NavigationSubPanel class    

    #endregion //NavigationSubPanel class

    #region NavigationItem class

    #endregion //NavigationItem class
}
