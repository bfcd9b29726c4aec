using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel.Design;
using System.Security.Permissions;

using SharpLibrary.Menus;
using SharpLibrary.Drawing.Text;

namespace SharpLibrary.WinControls
{
    #region MonthCalendareEx Supporting Declarations

    /// <summary>
    /// Describes the different Hit Test results that CalendarControl returns.
    /// </summary>
    public enum MonthCalendarExHitArea
    {
        /// <summary>
        /// Point is not part of the calendar.
        /// </summary>
        Nowhere = 0,

        /// <summary>
        /// Point is part of the title background, and not an HTML string, image, or arrow.
        /// </summary>
        TitleBackground = 1,

        /// <summary>
        /// Point is part of the month name on the title background.
        /// </summary>
        TitleMonth = 2,

        /// <summary>
        /// Point is part of the caledar year as listed on the title background.
        /// </summary>
        TitleYear = 3,

        /// <summary>
        /// Point is the next month arrow on the title background.
        /// </summary>
        NextMonthArrow = 4,

        /// <summary>
        /// Point is the previous month arrow on the title background.
        /// </summary>
        PrevMonthArrow = 5,

        /// <summary>
        /// Point is part of the calendar background, and not an HTML string, image, or arrow.
        /// </summary>
        CalendarBackground = 6,

        /// <summary>
        /// Point is part of a date number.
        /// </summary>
        Date = 7,

        /// <summary>
        /// Point is part of a date number in next month.
        /// </summary>
        NextMonthDate = 8,

        /// <summary>
        /// Point is part of a date number in previous month.
        /// </summary>
        PrevMonthDate = 9,

        /// <summary>
        /// Point is part of the title of the day column.
        /// </summary>
        DayOfWeek = 10,

        /// <summary>
        /// Point is part of the week number section.
        /// </summary>
        WeekNumbers = 11,

        /// <summary>
        /// Point is a Hot link to todaydate.
        /// </summary>
        TodayLink = 12,

        /// <summary>
        /// Point is part of the footer including background,divider,text,etc.
        /// </summary>
        Footer = 13,
    }

    /// <summary>
    /// Describes the last keyboard key used to change the selection
    /// </summary>
    internal enum LastKeyboardKeyUsedForSelection
    {
        /// <summary>
        /// None is the zero value, meaning no arrow key has driven the selection yet; an unset
        /// field reads as None.
        /// </summary>
        None,

        /// <summary>
        /// The four direction members record which arrow key changed the selection last, so later
        /// key handling can tell which way the selection was moving.
        /// </summary>
        Left,

        Right,

        Down,

        Up,
    }
    #endregion MonthCalendareEx Supporting Declarations

    #region MonthCalendarEx Class
    /// <summary>
    /// MonthCalendarEx Delegate for MenuPopup event
    /// </summary>
    /// <remarks> calendar used to refer the class (MonthCalendarEx) that raised the event 
    /// (this is used to access the properties of MonthCalendarEx class) </remarks>
    /// <remarks> menu used to refer the SharpLibrary.Menus.PopupMenu that raised 
    /// the event, this allows the user to modify/change the menuitems within the menu  </remarks>
    public delegate void MonthCalendarExMenuPopupEventHandler(MonthCalendarEx calendar, PopupMenu menu);

    /// <summary>
    /// Defines the MonthCalendarEx control properties that raise a PropertyChange event when changed
    /// </summary>
    public enum MonthCalendarExProperty
    {
        /// <summary>
        /// Every member has an explicit value running from 0 to 114 with no gaps. Keep the numbers
        /// stable, because stored or compared values depend on them.
        /// </summary>
        BorderStyleEx = 0,

        BackgroundImage = 1,

        BackColor = 2,

        ForeColor = 3,

        InvalidateOnPropertyChanged = 4,

        ImageList = 5,

        SelectedDateImage = 6,

        SelectedDateBackColor = 7,

        SelectedDateForeColor = 8,

        SelectedDateUnfocusColor = 9,

        GradientStartColor = 10,

        GradientEndColor = 11,

        CalendarDimensions = 12,

        TitleFont = 13,

        TitleForeColor = 14,

        TitleBackColor = 15,

        TitleVerticalMargin = 16,

        FooterVerticalMargin = 17,

        FooterFont = 18,

        FooterForeColor = 19,

        FooterBackColor = 20,

        /// <summary>
        /// TodayDate and TodayDateSet (53) are separate members, so a handler for today's date must
        /// watch both.
        /// </summary>
        TodayDate = 21,

        HorizontalMargin = 22,

        ShowDayNamesDivider = 23,

        DayNamesDividerHeight = 24,

        DayNamesDividerColor = 25,

        DayNamesForeColor = 26,

        DayNamesBackColor = 27,

        DayNamesBorderColor = 28,

        DrawDayNamesBorder = 29,

        FooterDividerColor = 30,

        ShowFooterDivider = 31,

        FooterDividerHeight = 32,

        ShowFooter = 33,

        ShowTodayCircle = 34,

        ColumnMargin = 35,

        RowMargin = 36,

        PreviousMonthForeColor = 37,

        PreviousMonthBackColor = 38,

        DrawPreviousMonthBorder = 39,

        PreviousMonthBorderColor = 40,

        NextMonthForeColor = 41,

        NextMonthBackColor = 42,

        DrawNextMonthBorder = 43,

        NextMonthBorderColor = 44,

        CurrentMonthBackColor = 45,

        CurrentMonthBorderColor = 46,

        DrawCurrentMonthBorder = 47,

        DayNamesFormat = 48,

        /// <summary>
        /// SelectionRange, SelectionStart and SelectionEnd are reported separately. One selection
        /// change may raise more than one of them, so handlers should not assume only one arrives.
        /// </summary>
        SelectionRange = 49,

        SelectionStart = 50,

        SelectionEnd = 51,

        MaxSelectionCount = 52,

        TodayDateSet = 53,

        MinDate = 54,

        MaxDate = 55,

        FirstDayOfWeek = 56,

        ScrollChange = 57,

        ShowWeekNumbers = 58,

        /// <summary>
        /// Each bolded-date list (annual, monthly, plain) has its own colors, border color and
        /// draw-border flag further down, and each is reported on its own.
        /// </summary>
        AnnuallyBoldedDates = 59,

        BoldedDates = 60,

        MonthlyBoldedDates = 61,

        AnnuallyBoldedDatesForeColor = 62,

        AnnuallyBoldedDatesBackColor = 63,

        MonthlyBoldedDatesForeColor = 64,

        MonthlyBoldedDatesBackColor = 65,

        MonthlyBoldedDatesBorderColor = 66,

        DrawMonthlyBoldedDatesBorder = 67,

        AnnuallyBoldedDatesBorderColor = 68,

        DrawAnnuallyBoldedDatesBorder = 69,

        BoldedDatesForeColor = 70,

        BoldedDatesBackColor = 71,

        BoldedDatesBorderColor = 72,

        DrawBoldedDatesBorder = 73,

        DrawTitleBorder = 74,

        TitleBorderColor = 75,

        TitleBorderStyle = 76,

        TitleBackgroundStyle = 77,

        TitleGradientStartColor = 78,

        TitleGradientEndColor = 79,

        TitleBackgroundImage = 80,

        ArrowColor = 81,

        ArrowAreaBorderColor = 82,

        ArrowAreaHotColor = 83,

        ArrowAreaPressedColor = 84,

        ArrowHorizontalMargin = 85,

        TodayCircleImage = 86,

        TodayCircleImageToTextMargin = 87,

        TodayLocalizedString = 88,

        WeekNumbersForeColor = 89,

        WeekNumbersBackColor = 90,

        ShowWeekNumbersDivider = 91,

        WeekNumbersDividerWidth = 92,

        WeekNumbersDividerColor = 93,

        WeekNumbersBorderColor = 94,

        WeekNumbersToWeekDaysMargin = 95,

        DrawWeekNumbersBorder = 96,

        DayNamesToDayNamesDividerMargin = 97,

        CellPadding = 98,

        LastRowToFooterMargin = 99,

        ShowDayNames = 100,

        BottomPadding = 101,

        DrawPreviousMonthDays = 102,

        DrawNextMonthDays = 103,

        GoToTodayLocalizedString = 104,

        /// <summary>
        /// The ShowPopupMenu flags and the PopupMenu members for each mouse button are separate.
        /// Changing the menu does not report a change of the flag, and changing the flag does not
        /// report a change of the menu.
        /// </summary>
        ShowLeftButtonPopupMenu = 105,

        ShowRightButtonPopupMenu = 106,

        LeftButtonPopupMenu = 107,

        RightButtonPopupMenu = 108,

        TitleAlignment = 109,

        TitleToDayNamesMargin = 110,

        SelectedDatesShape = 111,

        AllowRangeSelection = 112,

        TitleLinearGradientMode = 113,

        /// <summary>
        /// 114 is the highest value; give the next new member 115.
        /// </summary>
        DrawOutOfRangeDatesGray = 114,
    }

    /// <summary>
    /// MonthCalendarEx Delegate for PropertyChangeEvent
    /// </summary>
    /// <remarks> calendar used to refer the class (MonthCalendarEx) that raised the event 
    /// (this is used to access the properties of MonthCalendarEx class) </remarks>
    /// <remarks> prop used to store a value which determines the corresponding property of the class 
    /// that raised the event </remarks>
    public delegate void MonthCalendarExPropertyChangeEventHandler(MonthCalendarEx calendar, MonthCalendarExProperty prop);

    #endregion //MonthCalendarEx Supporting Declarations

    #region MonthCalendarEx Class        
    /// <summary>
    /// The library's month calendar. Its enums and delegates name it; no file uses more of it.
    /// </summary>
    [System.ComponentModel.ToolboxItem(true)]
    public class MonthCalendarEx : ControlEx
    {
    }
    #endregion // MonthCalendarEx Class
}
