/*
 * A Windows Forms text box that holds a time of day as fixed-layout text, two-digit hour,
 * separator, two-digit minute, optionally separator and seconds, and in 12-hour mode a space and
 * an AM or PM designator, and keeps that text in shape while it is edited. Keystrokes take two
 * routes: OnKeyDown steps the field under the caret on Up and Down, and OnKeyPress places each
 * typed character according to the caret's offset from hourStartPos. The Hour, Minute and Second
 * setters rewrite only their own slice of the text through TextBoxSelection and report through
 * OnTimeTextBoxPropertyChanged. Other text changes reach OnTextChanged, which calls UpdateText to
 * rebuild the text with GetValidText and GetFormattedTime and to pull it into Minimum..Maximum;
 * the noTextChanged and updatingText flags keep these paths from feeding back into each other.
 * Value combines the date part kept in _cachedValue with the parsed time fields.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Globalization;
using System.Drawing.Design;
using System.ComponentModel.Design.Serialization;
using SharpLibrary.Designers;
using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
    /// <summary>
    /// ButtonTextBox derived class which supports Time editing
    /// </summary>
    [Designer(typeof(TextBoxNumericBaseDesigner))]
    [Description("ButtonTextBox derived class which supports Time editing")]
    public class TimeTextBox : ButtonTextBox
    {
        #region Delegates and Events

        /// <summary>
        /// Raised by OnTimeTextBoxPropertyChanged each time a property setter actually changes its
        /// value; the argument names the property that changed.
        /// </summary>
        [Category("TimeTextBox Events")]
        [Description("Raised when a TimeTextBoxProperty changes")]
        public event TimeTextBoxPropertyChangeEventHandler TimeTextBoxPropertyChange;

        #endregion
        #region Constructor

        public TimeTextBox()
        {
            // The default mode follows the current culture: the 24-hour format is chosen when the
            // culture's short time pattern contains 'H'.
            show24HourFormat = IsTwentyFourHourFormat();

            amDesignator = DateTimeFormatInfo.CurrentInfo.AMDesignator;
            pmDesignator = DateTimeFormatInfo.CurrentInfo.PMDesignator;
            designatorLength = amDesignator.Length;
            // Layout arithmetic such as GetAMPMStartPosition() + designatorLength assumes both
            // designators have the same width. Empty designators, or designators of different
            // lengths, therefore fall back to "AM"/"PM" with a width of 2.
            if (designatorLength == 0 || designatorLength != pmDesignator.Length)
            {
                amDesignator = "AM";
                pmDesignator = "PM";
                designatorLength = 2;
            }
        }
        #endregion
        #region Overrides
        protected override void WndProc(ref Message message)
        {
            // Message 0x302 is discarded here and never reaches the base window procedure; every
            // other message passes through unchanged.
            if (message.Msg == 0x302)
                return;
            base.WndProc(ref message);
        }

        /// <summary>
        /// Handles Delete, Up and Down itself and passes every other key to the base class. In
        /// read-only mode it returns before doing anything, so even the base handler is not called.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (ReadOnly)
                return;

            // Marked handled up front, so Up and Down are consumed even when the field under the
            // caret cannot move any further.
            e.Handled = true;

            TextBoxSelection sel = new TextBoxSelection(this);

            switch (e.KeyCode)
            {
                case Keys.Delete:
                    // Deletion is blocked by marking the key handled but still forwarding it, so
                    // KeyDown subscribers see it while the text box removes nothing.
                    if (disallowCharacterDeletion)
                    {
                        e.Handled = true;
                        base.OnKeyDown(e);
                        return;
                    }
                    else
                    {
                        int selStart, selLength;
                        sel.Get(out selStart, out selLength);
                        string text = this.Text;
                        int l = text.Length;
                        // Delete is let through only when selLength equals the text length, or
                        // when selStart and selLength both equal length - 1; any other selection
                        // returns with the key still handled. For example, on "09:30" a Delete
                        // passes with selStart 4 and selLength 4, or with selLength 5.
                        if ((selLength != l) && (selLength != selStart || selLength != l - 1))
                            return;
                        // Suppresses UpdateText on the TextChanged this deletion causes, so the
                        // shortened text is kept as typed instead of being rebuilt.
                        noTextChanged = true;
                        e.Handled = false;
                        base.OnKeyDown(e);
                    }
                    break;
                case Keys.Up:
                    int selStart1, selLength1;
                    sel.Get(out selStart1, out selLength1);
                    // The range is inclusive of start + 2, so a caret sitting just after the
                    // second hour digit still steps the hour.
                    if (selStart1 >= GetHourStartPosition() && selStart1 <= (GetHourStartPosition() + 2))
                    {
                        int hour = Hour;

                        // In 12-hour mode, 11 AM steps to 12 PM by switching the designator first.
                        // At 11 PM it stops, so it never wraps into the next day. From 12 it
                        // continues from 0, giving 1 with the same designator. In 24-hour mode
                        // AMPM is empty, so the hour simply climbs to 23 and stops.
                        if (hour >= GetMinHour(false))
                        {
                            string ampm = AMPM;
                            if (IsValidAMPM(ampm))
                            {
                                if (hour == 11)
                                {
                                    if (ampm == pmDesignator)
                                        return;
                                    else
                                        SetAMPM(false);
                                }
                                else if (hour == 12)
                                    hour = 0;

                            }

                            // The Hour setter does its own range check and silently drops a value
                            // whose full time falls outside Minimum..Maximum.
                            if (hour < GetMaxHour(false))
                                Hour = ++hour;
                        }
                    }
                    else if (selStart1 >= GetMinuteStartPosition() && selStart1 <= (GetMinuteStartPosition() + 2))
                    {
                        int minute = Minute;
                        // Minutes stop at 59 instead of wrapping to 0.
                        if (minute >= GetMinMinute() && minute < GetMaxMinute())
                            Minute = ++minute;
                    }
                    else if (selStart1 >= GetAMPMStartPosition() && selStart1 <= (GetAMPMStartPosition() + designatorLength))
                    {
                        string ampm = AMPM;
                        // Up and Down both toggle the designator: PM or an unreadable designator
                        // becomes AM, and AM becomes PM.
                        SetAMPM(!IsValidAMPM(ampm) || ampm == pmDesignator);

                    }
                    else if (selStart1 >= GetSecondStartPosition() && selStart1 <= (GetSecondStartPosition() + 2))
                    {
                        int second = Second;
                        // Seconds stop at 59 instead of wrapping. The Second setter ignores the
                        // change when ShowSeconds is off.
                        if (second >= GetMinSecond() && second < GetMaxSecond())
                            Second = ++second;
                    }

                    break;

                case Keys.Down:
                    int selStart2, selLength2;
                    sel.Get(out selStart2, out selLength2);
                    if (selStart2 >= GetHourStartPosition() && selStart2 <= (GetHourStartPosition() + 2))
                    {
                        int hour = Hour;
                        // Mirror of the Up branch. 12 AM stops, 12 PM steps to 11 AM by switching
                        // to AM first, and 1 continues from 13, so it lands on 12 with the same
                        // designator. In 24-hour mode the hour stops at 0.
                        if (hour <= GetMaxHour(false))
                        {
                            string ampm = this.AMPM;
                            if (IsValidAMPM(ampm))
                            {
                                if (hour == 12)
                                {
                                    if (ampm == amDesignator)
                                        return;
                                    else
                                        SetAMPM(true);
                                }
                                else if (hour == 1)
                                    hour = 13;

                            }


                            if (hour > GetMinHour(false))
                                Hour = --hour;
                        }
                    }
                    else if (selStart2 >= GetMinuteStartPosition() && selStart2 <= (GetMinuteStartPosition() + 2))
                    {
                        int minute = Minute;
                        // Minutes stop at 0 instead of wrapping to 59.
                        if (minute > GetMinMinute() && minute <= GetMaxMinute())
                            Minute = --minute;
                    }
                    else if (selStart2 >= GetAMPMStartPosition() && selStart2 <= (GetAMPMStartPosition() + designatorLength))
                    {
                        string ampm = AMPM;
                        SetAMPM(!IsValidAMPM(ampm) || ampm == pmDesignator);
                    }
                    else if (selStart2 >= GetSecondStartPosition() && selStart2 <= (GetSecondStartPosition() + 2))
                    {
                        int second = Second;
                        // Seconds stop at 0 instead of wrapping.
                        if (second > GetMinSecond() && second <= GetMaxSecond())
                            Second = --second;
                    }

                    break;

                default:
                    // Any other key gets normal TextBox processing.
                    e.Handled = false;
                    base.OnKeyDown(e);
                    break;
            }

        }

        /// <summary>
        /// Works out where the character goes from the caret's offset from hourStartPos: 0–1 hour
        /// digits, 2 separator, 3–4 minute digits, 5 separator or the space before the designator,
        /// 6–7 second digits, 8 the space before the designator. Anything that does not fit a slot
        /// is offered to ChangeAMPM.
        /// </summary>
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (this.ReadOnly)
                return;

            char key = e.KeyChar;

            e.Handled = true;
            // Every key press sets the flag, so the TextChanged caused by the edit skips
            // UpdateText. Without this, a half-typed time would be reformatted on each keystroke.
            noTextChanged = true;

            TextBoxSelection sel = new TextBoxSelection(this);

            int selStart, selLength;
            sel.Get(out selStart, out selLength);

            string text = this.Text;
            int length = text.Length;

            if (char.IsControl(key))
            {
                // Backspace (char 8) is refused outright when deletion is disallowed.
                if (disallowCharacterDeletion)
                {
                    if (key == 8)
                        return;
                }
                // A Backspace anywhere but the end of the text becomes a Left arrow, so the caret
                // moves back and the fixed layout keeps its characters. Only at the end does the
                // base class really delete.
                if (key == 8 && selStart != length)
                {
                    SendKeys.Send("{LEFT}");
                    return;
                }
                e.Handled = false;
                base.OnKeyPress(e);
                return;
            }


            if (selStart == hourStartPos)
            {
                // First hour digit: '0'–'1' in 12-hour mode, '0'–'2' in 24-hour mode. Inside
                // existing text it overwrites one character instead of inserting.
                if (IsValidHourDigit(key, 0))
                {
                    if (length > selStart)
                    {
                        sel.SetAndReplace(selStart, selStart + 1, key.ToString());

                        if (length > selStart + 1)
                        {
                            // If the overwritten first digit makes the hour invalid, the second
                            // digit is reset to its lowest allowed value and selected. Example:
                            // 24-hour "09:30" with '2' typed at the start gives "29:30", and this
                            // turns it into "20:30" with the '0' selected. In 12-hour mode "10"
                            // with '0' typed gives "00", which becomes "01".
                            if (!IsValidHour(Hour, false))
                            {
                                sel.SetAndReplace(selStart + 1, selStart + 2, GetMinHourDigit(1).ToString());
                                sel.Set(selStart + 1, selStart + 2);
                            }
                        }

                        return;
                    }
                    else
                    {
                        // At the end of the text the character is simply appended by the base
                        // class.
                        e.Handled = false;
                        base.OnKeyPress(e);
                        return;
                    }
                }
                else if ((length == selStart) && IsValidHourDigit(key, 1))
                {
                    sel.SetAndReplace(selStart, selStart + 2, "0" + key);
                    return;
                }
                else 
                    ChangeAMPM(key);
            }
            else if (selStart == hourStartPos + 1)
            {
                // The allowed second digit depends on the first one. After '2' in 24-hour mode it
                // must be at most '3'. After '1' in 12-hour mode it must be at most '2'. After '0'
                // in 12-hour mode it must be at least '1'.
                if (IsValidHourDigit(key, 1))
                {
                    if (length > selStart)
                    {
                        sel.SetAndReplace(selStart, selStart + 1, key.ToString());
                        return;
                    }
                    else
                    {
                        e.Handled = false;
                        base.OnKeyPress(e);
                        return;
                    }
                }
                else if (key == Separator && length == selStart && IsValidHour(ToInt("0" + text[hourStartPos]), false))
                {
                    sel.SetAndReplace(hourStartPos, selStart, "0" + text[hourStartPos] + key);
                    return;
                }
                else
                    ChangeAMPM(key);
            }
            else if (selStart == hourStartPos + 2)
            {
                // At the separator slot, either the separator itself or a valid first minute digit
                // rewrites the separator character. A digit is then sent again with SendKeys so it
                // is handled as a fresh key press after the separator is written.
                int passes = 0;
                if (key == Separator)
                    passes = 1;
                else
                    passes = IsValidMinuteDigit(key, 0) ? 2 : 0;
                if (passes != 0 )
                    sel.SetAndReplace(selStart, selStart + 1, Separator.ToString());
                if (passes == 2)
                {
                    SendKeys.Send(key.ToString());
                    return;
                }
                else
                    ChangeAMPM(key);
            }
            else if (selStart == hourStartPos + 3)
            {
                if (IsValidMinuteDigit(key, 0))
                {
                    if (length > selStart)
                    {
                        sel.SetAndReplace(selStart, selStart + 1, key.ToString());

                        if (length > selStart + 1)
                        {
                            // Recheck after overwriting the first minute digit, in the same way as
                            // for the hour: an invalid result has its second digit reset to '0'
                            // and selected.
                            if (!IsValidMinute(Minute))
                            {
                                sel.SetAndReplace(selStart + 1, selStart + 2, GetMinMinuteDigit(1).ToString());
                                sel.Set(selStart + 1, selStart + 2);
                            }
                        }

                        return;
                    }
                    else
                    {
                        e.Handled = false;
                        base.OnKeyPress(e);
                        return;
                    }
                }
                else
                    ChangeAMPM(key);
            }
            else if (selStart == hourStartPos + 4)
            {
                if (IsValidMinuteDigit(key, 1))
                {
                    if (length > selStart)
                    {
                        sel.SetAndReplace(selStart, selStart + 1, key.ToString());
                    }
                    else
                    {
                        e.Handled = false;
                        base.OnKeyPress(e);
                    }
                    // Without seconds this is the last digit, so in 12-hour mode a missing
                    // designator is added right away.
                    if (!ShowSeconds)
                        ShowAMPM();
                    return;
                }
                else
                    ChangeAMPM(key);
            }
            else if (selStart == hourStartPos + 5)
            {
                if (ShowSeconds)
                {
                    int passes = 0;
                    if (key == Separator)
                        passes = 1;
                    else
                        passes = IsValidSecondDigit(key, 0) ? 2 : 0;
                    if (passes != 0)
                    {
                        int sepCount = 1;
                        // sepCount of 0 inserts rather than overwrites. It is used when the caret
                        // is at the end or on the space that starts the designator, so " AM" is
                        // not eaten by the new separator.
                        if (selStart >= length || text[selStart] == ' ')
                            sepCount = 0;
                        sel.SetAndReplace(selStart, selStart + sepCount, Separator.ToString());
                    }
                    if (passes == 2)
                    {
                        SendKeys.Send(key.ToString());
                    }

                }
                else if (!Show24HourFormat)
                {
                    if (key == ' ')
                        sel.SetAndReplace(selStart, selStart + 1, key.ToString());
                    ShowAMPM();
                }
                // Reached whether or not the slot accepted the key, so a letter typed here can
                // still change or complete the designator.
                ChangeAMPM(key);
                return;
            }
            else if (selStart == hourStartPos + 6)
            {
                if (ShowSeconds && IsValidSecondDigit(key, 0))
                {
                    if (length > selStart)
                    {
                        int sepCount = 1;
                        // As at offset 5: a space here means the designator starts at the caret,
                        // so the digit is inserted in front of it instead of replacing the space.
                        if (selStart < length && text[selStart] == ' ')
                            sepCount = 0;
                        sel.SetAndReplace(selStart, selStart + sepCount, key.ToString());
                    }
                    else
                    {
                        e.Handled = false;
                        base.OnKeyPress(e);
                    }
                }
                ChangeAMPM(key);
                return;
            }
            else if (selStart == hourStartPos + 7)
            {
                if (ShowSeconds && IsValidSecondDigit(key, 1))
                {
                    if (length > selStart)
                    {
                        int sepCount = 1;
                        if (selStart < length && text[selStart] == ' ')
                            sepCount = 0;
                        sel.SetAndReplace(selStart, selStart + sepCount, key.ToString());
                    }
                    else
                    {
                        e.Handled = false;
                        base.OnKeyPress(e);
                    }
                    // After the last second digit the designator is added in 12-hour mode if it is
                    // missing.
                    ShowAMPM();
                    
                }
                ChangeAMPM(key);
                return;
            }
            else if (selStart == hourStartPos + 8)
            {
                // With seconds in 12-hour mode, offset 8 holds the space in front of the
                // designator.
                if (ShowSeconds && !Show24HourFormat && key == ' ')
                {
                    sel.SetAndReplace(selStart, selStart + 1, key.ToString());
                    ShowAMPM();
                }
                ChangeAMPM(key);
                return;
            }
            else
            {
                ChangeAMPM(key);
                return;
            }
        }

        protected override void OnTextChanged(EventArgs e)
        {
            // Text set from outside, and not during UpdateText's own assignment, is normalized
            // here.
            if (!noTextChanged)
            {
                if (!updatingText)
                    UpdateText();
            }

            // The flag is cleared on the first TextChanged after it was set, so it suppresses
            // exactly one notification.
            noTextChanged = false;

            base.OnTextChanged(e);

        }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            bool ctrl = (ModifierKeys & Keys.Control) != 0; // Is Ctrl key pressed
            Keys originalKeyData = keyData;
            // Ctrl is stripped so the key can be compared with plain V. A combination with another
            // modifier, such as Ctrl+Shift+V, no longer equals Keys.V and is not swallowed.
            keyData &= ~Keys.Control;

            // Check to see if either ctrl key they pressed in conjunction with a paste operation
            if (ctrl)
            {
                // Swallow Ctrl+V so that pasting is not possible
                if ((keyData == Keys.V))
                {
                    return true;
                }
            }
            return base.ProcessCmdKey(ref msg, originalKeyData);
        }

        protected virtual void OnTimeTextBoxPropertyChanged(TimeTextBoxProperty property)
        {
            if (TimeTextBoxPropertyChange != null)
                TimeTextBoxPropertyChange(this, property);
            // The control is repainted after every property change, whether or not a handler is
            // attached.
            this.Invalidate();
        }



        /// <summary>
        /// Returns true only when the text was rewritten. If the text is already in canonical form
        /// but outside Minimum..Maximum, it is adjusted instead, unless it is empty or the single
        /// space that AdjustWithinRange uses as a placeholder. Example: turning ShowSeconds on with
        /// "09:30" in 24-hour mode, while _cachedValue is still DEFAULT_MINIMUM, reads Second as
        /// -1, clamps it to 0 and gives "09:30:00".
        /// </summary>
        public virtual bool UpdateText()
        {
            // Setting this flag makes the Text assignment below skip UpdateText in OnTextChanged,
            // so the rebuild does not recurse.
            updatingText = true;
            string newText = GetValidText(this.Text);
            if (newText != this.Text)
            {
                this.Text = newText;

                updatingText = false;
                return true;
            }
            else
            {
                if (!IsValid() && Text != string.Empty && Text != " ")
                    AdjustWithinRange();
            }
            updatingText = false;
            return false;
        }



        #endregion
        #region Properties

        /// <summary>
        /// When true, Delete is blocked in OnKeyDown and Backspace in OnKeyPress.
        /// </summary>
        [Category("TimeTextBox Properties"),
        Localizable(true), DefaultValue(false), Description("Disable Delete and Back key for deleting characters")]
        public bool DisallowCharacterDeletion
        {
            get
            {
                return disallowCharacterDeletion;
            }
            set
            {
                if (disallowCharacterDeletion != value)
                {
                    disallowCharacterDeletion = value;
                    OnTimeTextBoxPropertyChanged(TimeTextBoxProperty.DisallowCharacterDeletion);
                }
            }
        }

        /// <summary>
        /// Gets or sets the character used to separate the hour, minute, and second values of the time
        /// </summary>
        [Category("TimeTextBox Properties"),
         DefaultValue('0'), Localizable(true), Description("Gets or sets the character used to separate the hour, minute, and second values of the time")]
        public char Separator
        {
            get
            {
                // '0' is the "not set" value: the first character of the current culture's time
                // separator is used instead.
                return separator != '0' ? separator : DateTimeFormatInfo.CurrentInfo.TimeSeparator[0];
            }
            set
            {
                if (separator != value)
                {
                    // Existing separators in the text are swapped for the new one without
                    // triggering a reformat. The old value is read through the getter, so a
                    // culture separator is replaced as well.
                    noTextChanged = true;
                    char oldSeparator = Separator;
                    separator = value;

                    // Resetting to '0' leaves the text as it is, because the culture separator is
                    // not substituted here.
                    if (oldSeparator != value && value != '0')
                        this.Text = TextUtil.SwapCharacter(Text, oldSeparator, value);
                    noTextChanged = false;

                    OnTimeTextBoxPropertyChanged(TimeTextBoxProperty.Separator);
                }
            }
        }
        /// <summary>
        /// ShouldSerializeSeparator and ResetSeparator follow the designer's ShouldSerialize/Reset
        /// naming pattern, keeping the '0' default out of generated code.
        /// </summary>
        private bool ShouldSerializeSeparator()
        {
            return separator != '0';
        }
        private void ResetSeparator()
        {
            this.Separator = '0';
        }

        /// <summary>
        /// Gets or sets whether the seconds should be shown
        /// </summary>
        [Category("TimeTextBox Properties"),
        Localizable(true), DefaultValue(false), RefreshProperties(RefreshProperties.All), Description("Gets or sets whether the seconds should be shown")]
        public bool ShowSeconds
        {
            get { return showSeconds; }
            set
            {
                if (showSeconds != value)
                {
                    showSeconds = value;
                    // UpdateText rebuilds the text so the seconds field appears or disappears.
                    UpdateText();
                    OnTimeTextBoxPropertyChanged(TimeTextBoxProperty.ShowSeconds);
                }

            }
        }
        /// <summary>
        /// Allows to use a 24 hour format to edit the time in the TimeTextBox control
        /// </summary>
        [Category("TimeTextBox Properties"),
        DefaultValue(false), Localizable(true), RefreshProperties(RefreshProperties.All), Description("Allows to use a 24 hour format to edit the time in the TimeTextBox control")]
        public bool Show24HourFormat
        {
            get { return show24HourFormat; }
            set
            {
                if (show24HourFormat != value)
                {
                    show24HourFormat = value;
                    // Reformats the text, for example switching between "19:05" and "07:05 PM".
                    UpdateText();
                    OnTimeTextBoxPropertyChanged(TimeTextBoxProperty.Show24HourFormat);
                }
            }
        }

        [Browsable(false)]
        public string AMPM
        {
            get
            {
                string text = Text;
                // GetAMPMPosition returns the index just past the space, or 0 when no designator
                // is found, so any positive result is a real position. Example: "09:30 PM" gives
                // 6, and this returns "PM". Everything to the end of the text is returned,
                // including any trailing characters.
                int pos = GetAMPMPosition(text);
                if (pos > 0)
                    return text.Substring(pos);
                return string.Empty;

            }

        }

        /// <summary>
        /// Gets or sets the hour on the textbox
        /// </summary>
        [Category("TimeTextBox Properties"),
        DefaultValue(-1), Localizable(true), Description("Gets or sets the hour on the textbox")]
        public int Hour
        {
            get
            {
                string text = Text;
                int pos = GetHourStartPosition();
                // The hour is read as the two characters in front of the first separator, or from
                // hourStartPos when there is no separator. Example: "9:30" gives sepPos 1, which
                // is clamped to 0. The substring "9:" is then cut at the ':' by ToInt, giving 9.
                // No readable digits give 0, never a negative value.
                int sepPos = text.IndexOf(Separator);
                if (sepPos > 0)
                {
                    pos = sepPos - 2;
                    if (pos < 0)
                        pos = 0;
                }
                if (text.Length >= pos + 2)
                    return ToInt(text.Substring(pos, 2).Trim());
                return 0;
            }
            set
            {
                // Negative values are ignored, values outside 1–12 (12-hour) or 0–23 (24-hour)
                // throw, and a resulting time outside Minimum..Maximum is ignored without any
                // error.
                if (value < 0)
                    return;
                if (IsValidHour(value, false) == false)
                    throw new ArgumentOutOfRangeException();

                int oldHour = Hour;

                DateTime newValue = GetNewHourBasedValue(value);
                if (newValue < minimum || newValue > maximum)
                    return;

                if (oldHour != value)
                {
                    using (new SavedTextBoxSelection(this))
                    {
                        TextBoxSelection sel = new TextBoxSelection(this);

                        if (Hour >= 0)
                        {
                            // Selects the two hour digits plus the separator after them, so the
                            // replacement below writes all three characters.
                            sel.Set(GetHourStartPosition(), GetHourStartPosition() + 3);
                        }
                        else
                        {
                            sel.Set(0, 0);
                        }
                        string ampm = "";
                        if (Show24HourFormat == false && value > 12)
                            value = ConvertToAMPMHour(value, out ampm);

                        // In 12-hour mode the value stays within 1–12 here, and the existing
                        // designator is left as it is.
                        sel.Replace(TwoDigits(value) + Separator);

                        if (ampm != "" && IsValidAMPM(this.AMPM))
                            SetAMPM(ampm == amDesignator);
                    }
                    OnTimeTextBoxPropertyChanged(TimeTextBoxProperty.Hour);
                }
            }
        }
        /// <summary>
        /// Gets or sets the minute on the textbox
        /// </summary>
        [Category("TimeTextBox Properties"),
        DefaultValue(-1), Localizable(true), Description("Gets or sets the minute on the textbox")]
        public int Minute
        {
            get
            {
                string text = this.Text;
                // Reads the two characters after the first separator found from hourStartPos
                // onward. "09:30 PM" gives 3 and then 30. No separator, or fewer than two
                // characters after it, gives 0.
                int pos = text.IndexOf(Separator, hourStartPos) + 1;
                if (pos > 0 && text.Length >= pos + 2)
                    return ToInt(text.Substring(pos, 2));
                return 0;
            }
            set
            {
                if (value < 0)
                    return;
                if (IsValidMinute(value) == false)
                    throw new ArgumentOutOfRangeException();

                int oldMin = Minute;

                DateTime newValue = GetNewMinuteBasedValue(value);
                if (newValue < minimum || newValue > maximum)
                    return;
                if (oldMin != value)
                {
                    using (new SavedTextBoxSelection(this))
                    {
                        TextBoxSelection sel = new TextBoxSelection(this);
                        if (Hour >= 0)
                        {
                            sel.Set(GetHourStartPosition(), GetHourStartPosition() + 3);
                        }
                        if (Minute >= 0)
                        {
                            // When seconds are shown, the separator after the minutes is included
                            // in the selection and rewritten with the digits.
                            sel.Set(GetMinuteStartPosition(), GetMinuteStartPosition() + 2 + (ShowSeconds ? 1 : 0));
                        }
                        string candidate = TwoDigits(value);
                        if (ShowSeconds)
                            candidate += Separator;
                        sel.Replace(candidate);
                        // Without seconds the minutes end the time, so a missing designator is
                        // added in 12-hour mode.
                        if (ShowSeconds == false)
                            ShowAMPM();
                        OnTimeTextBoxPropertyChanged(TimeTextBoxProperty.Minute);

                    }
                }
            }
        }

        /// <summary>
        /// Gets or sets the second on the textbox
        /// </summary>
        [Category("TimeTextBox Properties"),
        DefaultValue(-1), Localizable(true), Description("Gets or sets the second on the textbox")]
        public int Second
        {
            get
            {
                string text = this.Text;
                // Returns -1 when there is no readable seconds field. If the text has no seconds
                // but a Value has been stored in _cachedValue, that value's second is returned
                // instead. IsValid relies on -1 to tell whether a seconds field exists. Example:
                // "09:30:15" finds separators at 2 and 5 and reads "15" from position 6.
                int pos = text.IndexOf(Separator, hourStartPos);
                if (pos == -1)
                {
                    if (_cachedValue != DEFAULT_MINIMUM)
                        return _cachedValue.Second;
                    else
                        return -1;
                }
                else if (pos > 0)
                {
                    pos = text.IndexOf(Separator, pos + 1) + 1;
                    if (pos == 0)
                    {
                        if (_cachedValue != DEFAULT_MINIMUM)
                            return _cachedValue.Second;
                        else
                            return -1;
                    }
                }
                // Both characters must be digits. A single digit followed by a space gives -1, not
                // a partial value.
                if (text.Length >= pos + 2 && char.IsDigit(text[pos]) && char.IsDigit(text[pos + 1]))
                    return ToInt(text.Substring(pos, 2));
                return -1;
            }
            set
            {
                if (value < 0)
                    return;
                if (IsValidSecond(value) == false)
                    throw new ArgumentOutOfRangeException();

                // Validation and the exception happen even when ShowSeconds is off, but then
                // nothing is written.
                if (!ShowSeconds)
                    return;
                int oldSecond = Second;

                DateTime newValue = GetNewSecondBasedValue(value);
                if (newValue < minimum || newValue > maximum)
                    return;

                if (oldSecond != value)
                {
                    using (new SavedTextBoxSelection(this))
                    {
                        TextBoxSelection sel = new TextBoxSelection(this);
                        if (Hour >= 0)
                        {
                            sel.Set(GetHourStartPosition(), GetHourStartPosition() + 3);
                        }
                        if (Minute >= 0)
                        {
                            sel.Set(GetMinuteStartPosition(), GetMinuteStartPosition() + 2 + (ShowSeconds ? 1 : 0));
                        }
                        if (Second >= 0)
                        {
                            sel.Set(GetSecondStartPosition(), GetSecondStartPosition() + 2);
                        }

                        sel.Replace(TwoDigits(value));
                        // Seconds end the time in this layout, so the designator is added
                        // afterwards if it is missing.
                        ShowAMPM();

                        OnTimeTextBoxPropertyChanged(TimeTextBoxProperty.Second);

                    }
                }
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DateTime Value
        {
            get
            {
                try
                {

                    // The date part comes from _cachedValue and the time from the text. Example:
                    // "07:05 PM" becomes hour ConvertTo24Hour(7, "PM") = 19, minute 5, and the
                    // second from GetValidSecond.
                    DateTime now = _cachedValue;

                    if (Show24HourFormat)
                        return new DateTime(now.Year, now.Month, now.Day, Hour, Minute, GetValidSecond());
                    else
                        return new DateTime(now.Year, now.Month, now.Day, ConvertTo24Hour(Hour, AMPM), Minute, GetValidSecond());
                }
                catch
                {
                    // Any failure, for example a DateTime constructor rejecting a parsed field,
                    // sets both the cache and the result to DateTime.MinValue.
                    _cachedValue = DateTime.MinValue;
                    return DateTime.MinValue;
                }
            }
            set
            {
                DateTime oldValue = Value;

                if (value != oldValue)
                {
                    DateTime newValue = value;
                    // The whole DateTime is kept so that its date part and its second survive a
                    // text that does not show them.
                    _cachedValue = newValue;


                    // An empty designator makes GetFormattedTime derive AM/PM from the 24-hour
                    // hour. This assignment goes through OnTextChanged and therefore UpdateText,
                    // unless one of the flags is set.
                    Text = GetFormattedTime(newValue.Hour, newValue.Minute, newValue.Second, "");

                }

            }
        }

        /// <summary>
        /// Default range bounds. DEFAULT_MINIMUM also serves as the "no Value stored yet" marker in
        /// _cachedValue, which the Second getter tests.
        /// </summary>
        private static DateTime DEFAULT_MINIMUM = new DateTime(1900, 1, 1, 0, 0, 0);
        private static DateTime DEFAULT_MAXIMUM = new DateTime(9998, 1, 1, 23, 59, 59);

        private DateTime minimum = DEFAULT_MINIMUM;
        private DateTime maximum = DEFAULT_MAXIMUM;

        /// <summary>
        /// The minimum value allowed
        /// </summary>
        [Category("TimeTextBox Properties"),
        Localizable(true), Browsable(false), Description("The minimum value allowed")]
        public DateTime Minimum
        {
            get { return minimum; }
            set
            {
                // A minimum above the current maximum is ignored without error.
                if (minimum != value && value <= maximum)
                {
                    // Rebuilt from its components, so milliseconds and smaller ticks are dropped.
                    // This matches the truncation in IsWithinRange.
                    this.minimum = new DateTime(value.Year, value.Month, value.Day, value.Hour, value.Minute, value.Second);
                    // The current text is checked again against the new bound.
                    UpdateText();
                    OnTimeTextBoxPropertyChanged(TimeTextBoxProperty.Minimum);
                }
            }
        }
        private bool ShouldSerializeMinimum()
        {
            return minimum != DEFAULT_MINIMUM;
        }
        private void ResetMinimum()
        {
            this.Minimum = DEFAULT_MINIMUM;
        }

        /// <summary>
        /// The maximum value allowed
        /// </summary>
        [Category("TimeTextBox Properties"),
         Localizable(true),
         Browsable(false), Description("The maximum value allowed")]
        public DateTime Maximum
        {
            get { return maximum; }
            set
            {
                // A maximum below the current minimum is ignored without error; the stored value
                // is truncated to whole seconds, as Minimum is.
                if (maximum != value && value >= minimum)
                {
                    this.maximum = new DateTime(value.Year, value.Month, value.Day, value.Hour, value.Minute, value.Second);
                    UpdateText();
                    OnTimeTextBoxPropertyChanged(TimeTextBoxProperty.Maximum);
                }
            }
        }
        private bool ShouldSerializeMaximum()
        {
            return maximum != DEFAULT_MAXIMUM;
        }
        private void ResetMaximum()
        {
            this.Maximum = DEFAULT_MAXIMUM;
        }
        #endregion
        #region Public Methods

        public void SetTime(int hour, int minute, int second)
        {
            // Keeps the date part of the current Value. Out-of-range arguments make the DateTime
            // constructor throw.
            DateTime now = Value;
            this.Value = new DateTime(now.Year, now.Month, now.Day, hour, minute, second);
        }

        public void SetTime(int hour, int minute)
        {
            SetTime(hour, minute, 0);
        }

        private string amDesignator = string.Empty;
        private string pmDesignator = string.Empty;
        /// <summary>
        /// Width shared by both designators. The layout positions in SetAMPM and OnKeyDown depend
        /// on it.
        /// </summary>
        private int designatorLength = 2;

        public void SetAMPMSymbols(string am, string pm)
        {
            if (amDesignator == am && pmDesignator == pm)
                return;

            // Both symbols must be the same width because they are swapped in place. The check
            // runs before empty strings are replaced, so passing one empty symbol and one
            // non-empty symbol throws.
            if (am.Length != pm.Length)
                throw new ArgumentException("The length of the AM and PM symbols must be have the same length.");

            amDesignator = am;
            pmDesignator = pm;
            if (amDesignator == "")
                amDesignator = "AM";
            if (pmDesignator == "")
                pmDesignator = "PM";
            designatorLength = amDesignator.Length;

            // Reformats the text with the new symbols.
            UpdateText();
        }

        public void SetAMPM(bool am)
        {
            if (Show24HourFormat)
                return;
            using (new SavedTextBoxSelection(this))
            {
                TextBoxSelection sel = new TextBoxSelection(this);
                // Selects from the space in front of the designator slot to its end, at offset 6,
                // or 9 with seconds. Example: "09:30 AM" selects 5..8, and " PM" replaces it.
                sel.Set(GetAMPMStartPosition() - 1, GetAMPMStartPosition() + designatorLength);
                sel.Replace(" " + (am ? amDesignator : pmDesignator));
            }
        }

        /// <summary>
        /// Gets the AM and PM designator for the TextBox
        /// </summary>
        public void GetAMPMSymbols(out string am, out string pm)
        {
            am = amDesignator;
            pm = pmDesignator;
        }

        public string GetFormattedTime(int hour, int minute, int second, string ampm)
        {
            if (Show24HourFormat)
            {
                // A valid designator means the hour was given in 12-hour form, so it is converted
                // to 24-hour form here. In 12-hour mode a missing designator means the hour is in
                // 24-hour form, so the designator is derived from it.
                if (IsValidAMPM(ampm))
                    hour = ConvertTo24Hour(hour, ampm);
            }
            else
            {
                if (IsValidAMPM(ampm) == false)
                    hour = ConvertToAMPMHour(hour, out ampm);
            }

            char sep = Separator;
            if (ShowSeconds)
            {
                if (Show24HourFormat)
                    return String.Format("{0,2:00}{1}{2,2:00}{3}{4,2:00}", hour, sep, minute, sep, second);
                else
                    return String.Format("{0,2:00}{1}{2,2:00}{3}{4,2:00} {5}", hour, sep, minute, sep, second, ampm);
            }
            else
            {
                if (Show24HourFormat)
                    return String.Format("{0,2:00}{1}{2,2:00}", hour, sep, minute);
                else
                    return String.Format("{0,2:00}{1}{2,2:00} {3}", hour, sep, minute, ampm);
            }

        }

        #endregion
        #region Private Methods
        private void OnPaste()
        {
            try
            {
                IDataObject ido = Clipboard.GetDataObject();
                string text = string.Empty;
                if (ido.GetDataPresent(DataFormats.Text))
                    text = ido.GetData(DataFormats.Text).ToString();

                string newText = GetValidText(text);
                if (newText != Text)
                {
                    Text = newText;
                }

            }
            catch (Exception)
            {

            }
        }
        /// <summary>
        /// Returns the index of the designator itself, one past its leading space, or 0 when
        /// neither " AM"-style string is present. The AM form is searched first.
        /// </summary>
        private int GetAMPMPosition(string text)
        {
            int pos = text.IndexOf(' ' + amDesignator);
            if (pos < 0)
                pos = text.IndexOf(' ' + pmDesignator);
            pos++;
            return pos;

        }

        private char GetMaxMinuteDigit(int position)
        {
            return (position == 0 ? '5' : '9');
        }
        private char GetMinMinuteDigit(int position)
        {
            return '0';
        }
        /// <summary>
        /// First minute digit '0'–'5', second '0'–'9'. The same bounds apply to seconds below.
        /// </summary>
        private bool IsValidMinuteDigit(char c, int position)
        {
            return (c >= GetMinMinuteDigit(position) && c <= GetMaxMinuteDigit(position));
        }
        private bool IsValidMinute(int minute)
        {
            return (minute >= GetMinMinute() && minute <= GetMaxMinute());
        }

        private char GetMaxSecondDigit(int position)
        {
            return (position == 0 ? '5' : '9');
        }
        private char GetMinSecondDigit(int position)
        {
            return '0';
        }
        private bool IsValidSecondDigit(char c, int position)
        {
            return (c >= GetMinSecondDigit(position) && c <= GetMaxSecondDigit(position));
        }
        private bool IsValidSecond(int second)
        {
            return (second >= GetMinSecond() && second <= GetMaxSecond());
        }

        private bool IsValidHour(int hour, bool force24HourFormat)
        {
            return (hour >= GetMinHour(force24HourFormat) && hour <= GetMaxHour(force24HourFormat));
        }

        /// <summary>
        /// Pads to two digits, so 5 becomes "05". Values of 100 or more keep all their digits.
        /// </summary>
        private static string TwoDigits(int target)
        {
            return string.Format("{0,2:00}", target);
        }

        /// <summary>
        /// Offset of the hour field within the text; every other field position is derived from it:
        /// minutes +3, seconds +6, designator +6, or +9 with seconds.
        /// </summary>
        protected int hourStartPos = 0;

        private int GetHourStartPosition()
        {
            return hourStartPos;
        }
        private int GetMinuteStartPosition()
        {
            return GetHourStartPosition() + 3;
        }
        private int GetSecondStartPosition()
        {
            return GetMinuteStartPosition() + 3;
        }
        /// <summary>
        /// Parses only the leading digits. "9:" gives 9, while an empty string, a leading non-digit
        /// or an overflowing number gives 0.
        /// </summary>
        private int ToInt(string target)
        {
            try
            {
                int l = target.Length;
                for (int i = 0; i < l; i++)
                {
                    if (!char.IsDigit(target[i]))
                        return Convert.ToInt32(target.Substring(0, i));
                }
                return Convert.ToInt32(target);
            }
            catch
            {
                return 0;
            }
        }
        private double ToDouble(string target)
        {
            try
            {
                return Convert.ToDouble(target);
            }
            catch
            {
                return 0;
            }

        }
        private int GetAMPMStartPosition()
        {
            return GetHourStartPosition() + (ShowSeconds ? 9 : 6);
        }

        /// <summary>
        /// With force24HourFormat the 0–23 range applies whatever the display mode is; otherwise
        /// 12-hour mode allows 1–12.
        /// </summary>
        private int GetMaxHour(bool force24HourFormat)
        {
            return (force24HourFormat == false && Show24HourFormat == false ? 12 : 23);
        }
        private int GetMinHour(bool force24HourFormat)
        {
            return (force24HourFormat == false && Show24HourFormat == false ? 1 : 0);
        }
        private int GetMaxMinute()
        {
            return 59;
        }
        private int GetMinMinute()
        {
            return 0;

        }
        private int GetMaxSecond()
        {
            return 59;
        }
        private int GetMinSecond()
        {
            return 0;

        }
        /// <summary>
        /// The first digit may be at most '2' (24-hour) or '1' (12-hour). The second digit's upper
        /// bound depends on the first digit already in the text: '3' after '2', '2' after '1' in
        /// 12-hour mode, otherwise '9'.
        /// </summary>
        private char GetMaxHourDigit(int position)
        {
            if (position == 0)
                return (Show24HourFormat ? '2' : '1');
            string text = this.Text;
            char hourFirstDigit = text.Length > GetHourStartPosition() ? text[GetHourStartPosition()] : '0';
            return (hourFirstDigit == '2' ? '3' : (hourFirstDigit == '1' && Show24HourFormat == false ? '2' : '9'));
        }
        private char GetMinHourDigit(int position)
        {
            if (position == 0)
                return '0';
            string text = this.Text;
            char hourFirstDigit = text.Length > GetHourStartPosition() ? text[GetHourStartPosition()] : '0';
            // In 12-hour mode a leading '0' forces a second digit of at least '1', which rules out
            // hour 00.
            return (hourFirstDigit == '0' && Show24HourFormat == false ? '1' : '0');
        }
        private bool IsValidHourDigit(char c, int position)
        {
            return (c >= GetMinHourDigit(position) && c <= GetMaxHourDigit(position));
        }

        /// <summary>
        /// PM adds 12 to hours 1–11, and AM maps 12 to 0. Any other string, including an empty one,
        /// leaves the hour unchanged. Examples: (7, PM) gives 19 and (12, AM) gives 0.
        /// </summary>
        private int ConvertTo24Hour(int hour, string ampm)
        {
            if (ampm == pmDesignator)
            {
                if (hour >= 1 && hour <= 11)
                    hour += 12;
            }
            else if (ampm == amDesignator)
            {
                if (hour == 12)
                    hour = 0;
            }
            return hour;

        }
        /// <summary>
        /// Inverse mapping: 0 gives 12 AM, 12 gives 12 PM, and 19 gives 7 PM.
        /// </summary>
        private int ConvertToAMPMHour(int hour, out string ampm)
        {
            ampm = amDesignator;
            if (hour >= 12)
            {
                hour -= 12;
                ampm = pmDesignator;
            }
            if (hour == 0)
                hour = 12;
            return hour;
        }

        private bool IsValidAMPM(string ampm)
        {
            return (ampm == amDesignator || ampm == pmDesignator);
        }
        private void ShowAMPM()
        {
            // Only adds AM, and only in 12-hour mode when no valid designator is present. An
            // existing PM is kept.
            if (Show24HourFormat == true || IsValidAMPM(this.AMPM) == true)
                return;
            SetAMPM(true);
        }
        private string GetValidText(string text)
        {
            // An empty text stays empty, so the box can be cleared.
            if (text == "")
                return text;

            // If the layout is already right, ignoring range, the fields are written back in
            // canonical form. Otherwise each field is clamped with GetValidHour(true),
            // GetValidMinute and GetValidSecond, and the hour is read as a 24-hour value.
            if (IsValid(false))
                return this.GetFormattedTime(Hour, Minute, Second, AMPM);
            else
            {
                if (Hour < 0 && Minute < 0 && Second < 0)
                {
                    DateTime now = DateTime.Now;
                    return this.GetFormattedTime(now.Hour, now.Minute, now.Second, "");
                }
                else
                    return this.GetFormattedTime(GetValidHour(true), GetValidMinute(), GetValidSecond(), AMPM);
            }
        }

        private void AdjustWithinRange()
        {
            if (IsValid())
                return;
            // An empty text is replaced by a single space before Value is read. UpdateText treats
            // a lone space as not needing adjustment.
            if (Text == "")
                Text = " ";
            // The value is pulled back to whichever bound it lies beyond.
            DateTime now = Value;
            if (now < minimum)
                Value = minimum;
            else if (now > maximum)
                Value = maximum;

            DateTime val = Value;
            Value = new DateTime(val.Year, val.Month, val.Day, now.Hour, now.Minute, now.Second);
        }



        bool show24HourFormat = false;

        bool IsTwentyFourHourFormat()
        {
            string shortTimePattern = DateTimeFormatInfo.CurrentInfo.ShortTimePattern;
            // In .NET format patterns 'H' is the 24-hour hour specifier, while 'h' is the 12-hour
            // one.
            int pos = shortTimePattern.IndexOf('H');
            if (pos >= 0)
                return true;

            return false;
        }

        int GetValidSecond()
        {
            // Clamps into 0–59. A missing seconds field (-1) becomes 0.
            int val = Second;

            if (val < GetMinSecond())
                val = GetMinSecond();
            else if (val > GetMaxSecond())
                val = GetMaxSecond();
            return val;
        }

        bool IsValid()
        {
            return IsValid(true);
        }

        /// <summary>
        /// Checks the structure first: hour and minute readable, a seconds field present exactly
        /// when ShowSeconds is on, and in 12-hour mode one of the two designators. The range check
        /// is optional and uses the date part of Value.
        /// </summary>
        bool IsValid(bool checkRange)
        {
            int hour = Hour, minute = Minute;

            if (hour < 0 || minute < 0)
                return false;

            int second = Second;
            bool showSeconds = this.ShowSeconds;

            if (showSeconds != (second >= 0))
                return false;

            string ampm = AMPM;
            bool show24Hour = this.Show24HourFormat;

            if (((show24Hour && ampm != "")) || (!show24Hour && (ampm != amDesignator && ampm != pmDesignator)))
                return false;

            if (!show24Hour)
            {
                hour = ConvertTo24Hour(hour, ampm);
            }

            // Without a seconds field the minimum's second is borrowed, so the seconds cannot push
            // the time out of range. Example: with a minimum of 08:00:30, a shown "08:00" is
            // checked as 08:00:30 and counts as within range.
            if (!showSeconds)
                second = minimum.Second;


            if (checkRange)
            {
                DateTime now = Value;
                return IsWithinRange(new DateTime(now.Year, now.Month, now.Day, hour, minute, second));
            }
            return true;
        }

        /// <summary>
        /// Clamps the parsed hour into the range chosen by force24HourFormat, 0–23 or the current
        /// mode's range.
        /// </summary>
        int GetValidHour(bool force24HourFormat)
        {
            int val = Hour;

            if (val < GetMinHour(force24HourFormat))
                val = GetMinHour(force24HourFormat);
            else if (val > GetMaxHour(force24HourFormat))
                val = GetMaxHour(force24HourFormat);
            return val;
        }
        int GetValidMinute()
        {
            int val = Minute;
            if (val < GetMinMinute())
                val = GetMinMinute();
            else if (val > GetMaxMinute())
                val = GetMaxMinute();
            return val;
        }

        bool IsWithinRange(DateTime dt)
        {
            // Truncated to whole seconds so it compares like Minimum and Maximum. Both bounds are
            // inclusive.
            DateTime val = new DateTime(dt.Year, dt.Month, dt.Day, dt.Hour, dt.Minute, dt.Second);

            return (val >= minimum && val <= maximum);

        }

        /// <summary>
        /// Returns true when the key was used for the designator. 'A' and 'P' set AM or PM from any
        /// caret position. If the letter is also the first letter of a designator and the caret is
        /// at, or just before, the designator, SendKeys moves the caret past it.
        /// </summary>
        bool ChangeAMPM(char c)
        {
            if (Show24HourFormat)
                return false;

            string text = Text;
            int length = text.Length;
            int ampmPos = GetAMPMPosition(text);
            // Nothing to do when the text holds no designator yet.
            if (ampmPos == 0)
                return false;
            TextBoxSelection textboxSel = new TextBoxSelection(this);

            int selStart, selEnd;
            textboxSel.Get(out selStart, out selEnd);

            char upperChar = char.ToUpper(c);
            switch (upperChar)
            {
                case 'A':
                case 'P':
                    SetAMPM(upperChar == 'A');
                    if (upperChar == char.ToUpper(amDesignator[0]) || upperChar == char.ToUpper(pmDesignator[0]))
                    {
                        if (selStart == ampmPos)
                        {
                            SendKeys.Send("{RIGHT}");
                        }
                        if (selStart + 1 == ampmPos)
                        {
                            SendKeys.Send("{RIGHT}");
                            SendKeys.Send("{RIGHT}");
                        }

                    }
                    return true;
                default:
                    if (selStart > ampmPos)
                    {
                        if ((length == selStart && IsValidAMPM(AMPM) == false) || (length == selEnd && selEnd != selStart))
                        {
                            // When the caret is inside an unfinished designator at the end of the
                            // text, or a selection reaches the end, the designator is chosen by
                            // its first letter. If the key matches the next expected character,
                            // the rest is filled in from the caret and the method calls itself
                            // again with the same key.
                            string designator = (char.ToUpper(text[ampmPos]) == char.ToUpper(amDesignator[0])) ? amDesignator : pmDesignator;
                            if (upperChar == char.ToUpper(designator[selStart - ampmPos]))
                            {
                                textboxSel.Replace(designator.Substring(selStart - ampmPos));
                                textboxSel.Set(selStart, selStart);


                                return ChangeAMPM(c);
                            }
                        }
                        else if (length > selStart && selEnd == selStart && upperChar == char.ToUpper(text[selStart]))
                        {
                            SendKeys.Send("{RIGHT}");
                            return true;
                        }
                    }
                    return false;
            }
        }

        /// <summary>
        /// Builds the time the Hour setter would produce, using the current date part, minute and
        /// clamped second, for the Minimum..Maximum check. In 12-hour mode the hour is converted
        /// using the designator currently in the text.
        /// </summary>
        DateTime GetNewHourBasedValue(int hour)
        {
            int min = Minute;
            if (min == -1)
                min = 0;
            DateTime now = Value;
            if (Show24HourFormat)
                return new DateTime(now.Year, now.Month, now.Day, hour, min, GetValidSecond());
            else
                return new DateTime(now.Year, now.Month, now.Day, ConvertTo24Hour(hour, AMPM), min, GetValidSecond());
        }
        /// <summary>
        /// Same candidate construction for the Minute setter, taking the hour from the text.
        /// </summary>
        DateTime GetNewMinuteBasedValue(int minute)
        {
            DateTime now = Value;
            if (Show24HourFormat)
                return new DateTime(now.Year, now.Month, now.Day, Hour, minute, GetValidSecond());
            else
                return new DateTime(now.Year, now.Month, now.Day, ConvertTo24Hour(Hour, AMPM), minute, GetValidSecond());

        }
        /// <summary>
        /// Same candidate construction for the Second setter. A minute of -1 counts as 0.
        /// </summary>
        DateTime GetNewSecondBasedValue(int second)
        {
            int min = Minute;
            if (min == -1)
                min = 0;
            DateTime now = Value;

            if (Show24HourFormat)
                return new DateTime(now.Year, now.Month, now.Day, Hour, min, second);
            else
                return new DateTime(now.Year, now.Month, now.Day, ConvertTo24Hour(Hour, AMPM), min, second);
        }


        private bool disallowCharacterDeletion;
        bool showSeconds = false;
        /// <summary>
        /// '0' means "use the culture's time separator"; see Separator.
        /// </summary>
        char separator = '0';

        /// <summary>
        /// Set by the key handlers and the Separator setter so that the next TextChanged skips
        /// UpdateText.
        /// </summary>
        bool noTextChanged = false;

        /// <summary>
        /// True while UpdateText assigns Text, which keeps OnTextChanged from calling UpdateText
        /// again.
        /// </summary>
        private bool updatingText;
        /// <summary>
        /// Holds the date part used by Value, and the second used when the text has none. It equals
        /// DEFAULT_MINIMUM until a Value is assigned.
        /// </summary>
        private DateTime _cachedValue = DEFAULT_MINIMUM;

        #endregion
    }
}
