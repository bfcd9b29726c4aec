/*
 * A four-function calculator whose keys come from a fixed table, each made a pad button that hands
 * its key to Press, with the keyboard mapped onto the same keys. Press is the only place the state
 * changes: the typed entry string, the accumulator and the pending operator. The display shows the
 * entry and the Value property reads it back. Value is set only from results, which also ends the
 * entry, so the next digit starts a new number.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A four-function calculator: a display over a pad of buttons, also worked from the
	/// keyboard (digits, the decimal separator, + - * /, Enter or = for the result, Backspace,
	/// Delete for CE and Escape for C). ValueChange tells every new value of the display.
	/// </summary>
	[ToolboxItem(true), DefaultEvent("ValueChange"), Designer("SharpLibrary.Designers.CalculatorDesigner")]
	public class Calculator : ControlEx
	{
		private const int BUTTON_WIDTH = 32;
		private const int BUTTON_HEIGHT = 24;
		private const int MARGIN = 4;
		private const int DISPLAY_HEIGHT = 22;

		/// <summary>
		/// Laid out in table order: the first three keys make the top row and the rest fill rows of
		/// five, so 23 keys give five rows.
		/// </summary>
		private static readonly string[] keys = {
			"Back", "CE", "C",
			"7", "8", "9", "/", "sqrt",
			"4", "5", "6", "*", "%",
			"1", "2", "3", "-", "1/x",
			"0", "+/-", ".", "+", "=" };

		internal CalculatorDisplay calculatorDisplay;
		private bool showDisplayArea = true;
		private double accumulator;
		private string pendingOperator;
		/// <summary>
		/// True after a result is shown, so the next digit replaces the display instead of
		/// extending it.
		/// </summary>
		private bool newEntry = true;

		/// <summary>
		/// The number being typed, as typed; the display adds the separator it lacks.
		/// </summary>
		private string entry = "0";

		[Category("Calculator Events"), Description("Raised when the value of the calculator changes")]
		public event ValueChangedEventHandler ValueChange;

		public Calculator()
		{
			calculatorDisplay = new CalculatorDisplay(this);
			calculatorDisplay.MaxWholeDigits = 15;
			calculatorDisplay.MaxDecimalPlaces = 15;
			calculatorDisplay.AllowNegative = true;
			Controls.Add(calculatorDisplay);

			for (int i = 0; i < keys.Length; i++)
			{
				ButtonEx button = new ButtonEx();
				// Tag keeps the key as the table has it, so Press sees "." whatever separator the
				// culture shows on the face.
				button.Text = keys[i] == "." ? NumberFormatInfo.CurrentInfo.NumberDecimalSeparator : keys[i];
				button.Tag = keys[i];
				// The buttons never take the focus, so key presses keep reaching the calculator's
				// own handlers.
				button.DisallowSelectable();
				button.DrawFocusRectangle = false;
				button.Click += new EventHandler(OnButtonClick);
				Controls.Add(button);
			}
			calculatorDisplay.Text = "0";
			LayoutCalculator();
		}

		#region Properties
		/// <summary>
		/// Shows the display above the buttons; a host that shows the value itself hides it.
		/// </summary>
		[Category("Calculator Properties"), DefaultValue(true), Localizable(true)]
		public bool ShowDisplayArea
		{
			get { return showDisplayArea; }
			set
			{
				if (showDisplayArea != value)
				{
					showDisplayArea = value;
					LayoutCalculator();
				}
			}
		}

		[Category("Calculator Properties"), Localizable(true)]
		public double Value
		{
			get { return calculatorDisplay.Double; }
			set
			{
				// G15 keeps at most fifteen significant digits, as many as the display is set to
				// hold.
				entry = value.ToString("G15", CultureInfo.CurrentCulture);
				calculatorDisplay.Text = entry;
				newEntry = true;
			}
		}
		#endregion

		#region Input
		protected override bool IsInputKey(Keys keyData)
		{
			// Enter counts as an input key so that it arrives at OnKeyDown and works as "=".
			return keyData == Keys.Enter || base.IsInputKey(keyData);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			// Keys without a character are mapped here; characters come through OnKeyPress.
			string key = e.KeyCode == Keys.Back ? "Back" : e.KeyCode == Keys.Delete ? "CE" :
				e.KeyCode == Keys.Escape ? "C" : e.KeyCode == Keys.Enter ? "=" : null;
			if (key != null)
			{
				Press(key);
				e.Handled = true;
			}
		}

		protected override void OnKeyPress(KeyPressEventArgs e)
		{
			base.OnKeyPress(e);
			char c = e.KeyChar;
			if (char.IsDigit(c) || "+-*/=%".IndexOf(c) >= 0)
				Press(c.ToString());
			else if (c.ToString() == NumberFormatInfo.CurrentInfo.NumberDecimalSeparator || c == '.')
				Press(".");
		}

		private void OnButtonClick(object sender, EventArgs e)
		{
			Focus();
			Press((string)((Control)sender).Tag);
		}

		/// <summary>
		/// Works one key of the pad.
		/// </summary>
		private void Press(string key)
		{
			string separator = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator;
			if (key.Length == 1 && char.IsDigit(key[0]))
			{
				// For example, entry "12" followed by 3 gives "123", while after a result or on a
				// lone "0" the digit replaces the entry.
				SetEntry(newEntry || entry == "0" ? key : entry + key);
			}
			else if (key == ".")
			{
				// A second separator in the same number is ignored.
				SetEntry(newEntry ? "0" + separator : entry.Contains(separator) ? entry : entry + separator);
			}
			else if (key == "Back")
			{
				// Backspace edits only a number being typed; a single digit such as "7" falls back
				// to "0".
				if (!newEntry)
					SetEntry(entry.Length > 1 && entry != "-0" ? entry.Substring(0, entry.Length - 1) : "0");
			}
			else if (key == "CE")
			{
				Value = 0;
			}
			else if (key == "C")
			{
				accumulator = 0;
				pendingOperator = null;
				Value = 0;
			}
			else if (key == "+/-")
			{
				if (newEntry)
					Value = -Value;
				else
					SetEntry(entry.StartsWith("-") ? entry.Substring(1) : "-" + entry);
			}
			else if (key == "sqrt" || key == "1/x" || key == "%")
			{
				double value = Value;
				// Percent is taken of the accumulator: accumulator 200 with 10 shown gives 20.
				Value = key == "sqrt" ? Math.Sqrt(value) : key == "1/x" ? 1 / value : accumulator * value / 100;
			}
			else
			{
				// For 2 + 3 =, "+" stores 2 and "=" computes 2 + 3 = 5. An operator pressed
				// straight after another only replaces the pending one.
				if (!newEntry || pendingOperator == null)
					accumulator = pendingOperator == null ? Value : Compute(accumulator, pendingOperator, Value);
				Value = accumulator;
				pendingOperator = key == "=" ? null : key;
			}
		}

		/// <summary>
		/// Shows the number being typed.
		/// </summary>
		private void SetEntry(string number)
		{
			newEntry = false;
			entry = number;
			calculatorDisplay.Text = number;
		}

		private static double Compute(double left, string op, double right)
		{
			switch (op)
			{
				case "+": return left + right;
				case "-": return left - right;
				case "*": return left * right;
				// Any operator other than + - * divides.
				default: return left / right;
			}
		}
		#endregion

		/// <summary>
		/// Raises ValueChange with the value of the display.
		/// </summary>
		internal void FireValueChange()
		{
			if (ValueChange != null)
				ValueChange(this, Value);
		}

		/// <summary>
		/// Places the display and the buttons and sizes the calculator to fit them.
		/// </summary>
		private void LayoutCalculator()
		{
			// Five buttons and six margins: 5 * 32 + 6 * 4 = 184 wide.
			int width = 5 * BUTTON_WIDTH + 6 * MARGIN;
			int top = MARGIN;
			calculatorDisplay.Visible = showDisplayArea;
			if (showDisplayArea)
			{
				calculatorDisplay.Bounds = new Rectangle(MARGIN, top, width - 2 * MARGIN, DISPLAY_HEIGHT);
				top += DISPLAY_HEIGHT + MARGIN;
			}

			int index = 0;
			// Buttons are counted in the order they were added, which matches the key table; the
			// display is skipped.
			foreach (Control control in Controls)
			{
				if (!(control is ButtonEx))
					continue;
				int row = index < 3 ? 0 : (index - 3) / 5 + 1;
				int column = index < 3 ? index : (index - 3) % 5;
				// The top row splits the width in three: (184 - 16) / 3 = 56.
				int buttonWidth = row == 0 ? (width - 4 * MARGIN) / 3 : BUTTON_WIDTH;
				control.Bounds = new Rectangle(MARGIN + column * (buttonWidth + MARGIN), top + row * (BUTTON_HEIGHT + MARGIN), buttonWidth, BUTTON_HEIGHT);
				index++;
			}
			ClientSize = new Size(width, top + 5 * (BUTTON_HEIGHT + MARGIN));
		}
	}
}
