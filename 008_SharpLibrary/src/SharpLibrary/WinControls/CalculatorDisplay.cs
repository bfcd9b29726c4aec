/*
 * Shows the calculator's number, right-aligned and with a border. It never takes keyboard focus or
 * mouse activation, so the parent Calculator keeps all input. After every text change it makes
 * sure a decimal separator is present and then tells the calculator that its value changed.
 */
using System;
using System.Linq;
using System.Globalization;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
    internal class CalculatorDisplay : DoubleTextBox
    {
        private const int WM_MOUSEACTIVATE = 0x0021;
        private const int WM_LBUTTONDOWN = 0x0201;
        private const int WM_RBUTTONDOWN = 0x0204;
        private const int WM_MBUTTONDOWN = 0x0207;

        /// <summary>
        /// FireValueChange is called on this after every text change, so OnTextChanged needs the
        /// calculator passed to the constructor to be non-null.
        /// </summary>
        private Calculator parentCalculator;

        public CalculatorDisplay(Calculator parentCalculator)
        {
            this.parentCalculator = parentCalculator;
            // This keeps Tab navigation from landing here. Along with the Selectable style cleared
            // in OnCreateControl and the focus handoff below, it keeps focus on the parent.
            this.TabStop = false;

            DrawBorder = true;
            DisableHotTracking = true;
            TextAlign = System.Windows.Forms.HorizontalAlignment.Right;

        }

        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            // Our parent (the Calculator) handles all the input from the keyboard. 
            this.SetStyle(ControlStyles.Selectable, false);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
        }

        /// <summary>
        /// The base handler is not called, so the control never acts on gaining focus itself; when
        /// it has a parent, focus goes straight there.
        /// </summary>
        protected override void OnGotFocus(EventArgs e)
        {
            // Never keep the focus, hand it over to the parent. 
            if (this.Parent != null)
            {
                this.Parent.Focus();
            }
        }

        protected override void WndProc(ref Message m)
        {
            if ((m.Msg == WM_LBUTTONDOWN && this.Parent != null && !this.Parent.ContainsFocus))
            {
                // Stop this display from getting the focus, give it to the parent instead. 
                this.Parent.Focus();
            }
            // WM_MOUSEACTIVATE is answered with MA_NOACTIVATE so the window is not activated, and
            // returning early keeps these button-down messages from ever reaching the base TextBox
            // handling.
            if (m.Msg == WM_MOUSEACTIVATE || m.Msg == WM_LBUTTONDOWN || m.Msg == WM_RBUTTONDOWN || m.Msg == WM_MBUTTONDOWN)
            {
                // Do nothing everything is handled by our parent... 
                int result = (int)Win32.MouseActivateFlags.MA_NOACTIVATE; ;
                m.Result = (System.IntPtr)result;
                return;
            }

            base.WndProc(ref m);
        }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            // Only the first character of the current culture's decimal separator is checked and
            // appended.
            char separator = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator[0];
            // Example: with "." as the separator, the text "12" becomes "12.". Assigning Text runs
            // this method again, where the separator is now found, so it is appended at most once
            // per change.
            if ((Text.IndexOf(separator) == -1))
                Text += new string(separator, 1);
            parentCalculator.FireValueChange();
        }

        protected override void OnForeColorChanged(EventArgs e)
        {
            base.OnForeColorChanged(e);
        }
    }
}
