/*
 * A user control that, on its first paint, builds a vertical column of 27 buttons labelled with a
 * digit group and the letters. It re-raises each button press through its own ButtonPressed event.
 * The has_print flag limits button creation to a single time, since Paint fires repeatedly.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace SharpLibrary.WinControls
{
	public class AddressManager : System.Windows.Forms.UserControl
	{
		private System.ComponentModel.Container components = null;
		public int register_active_item = -1;
		private int register_items = 0;

		// Button manager.
		public AddressManagerButton[] buttons = new AddressManagerButton[MAX_ELEMENTS];

		private string[] menuitems = new string[] { "0-9", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z" };

		private int ITEM_DEACTIVE;
		private Point[] item_start = new Point[AddressManager.MAX_ELEMENTS];
		private Point[] item_end = new Point[AddressManager.MAX_ELEMENTS];
		private IntPtr[] handles = new IntPtr[AddressManager.MAX_ELEMENTS];
		private PaintEventArgs register_paint_eargs;
		private Panel panel1;

		public delegate void ButtonPressedHandler(int button_number, string button_text);
		private int has_print = 0;

		/// <summary>
		/// Sizes the button, position and handle arrays; only the first 27 button slots are filled.
		/// </summary>
		static int MAX_ELEMENTS = 100;
		public AddressManager()
		{
			InitializeComponent();
		}
		/// <summary>
		/// Disposes the component container only when disposing is true, then always disposes the
		/// base control.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		private void InitializeComponent()
		{
			this.panel1 = new System.Windows.Forms.Panel();
			this.panel1.BackColor = System.Drawing.Color.Red;
			this.panel1.Location = new System.Drawing.Point(192, 208);
			this.panel1.Name = "panel1";
			this.panel1.TabIndex = 0;
			this.BackColor = System.Drawing.Color.White;
			this.Name = "AddressManager";
			this.Size = new System.Drawing.Size(656, 544);
			this.Paint += new System.Windows.Forms.PaintEventHandler(this.AdressManager_Paint);
		}
		private void AdressManager_PaintRegister()
		{
			int x = 0;
			int y = 5;
			int separatorY = 6;
			int buttonHeight = 15;
			int buttonWidth = 38;
			int buttonX = 5;
			register_items = 0;
			// Each button is 39 by 16 pixels, stepped 21 pixels down from y 5, so the last one
			// sits at y 551.
			for (x = 0; x < 27; x++)
			{
				// Create button.
				buttons[x] = new AddressManagerButton(this, buttonWidth, buttonHeight, this.menuitems[x], ITEM_DEACTIVE, x);
				buttons[x].Size = new Size(buttonWidth + 1, buttonHeight + 1);
				buttons[x].Location = new Point(buttonX, y);
				buttons[x].Name = "Button" + x.ToString();
				buttons[x].TabIndex = 0;
				this.Controls.Add(buttons[x]);
				buttons[x].ButtonPressed += new SharpLibrary.WinControls.AddressManagerButton.ButtonPressedHandler(this.AddressManager_ButtonPressed);
				y += buttonHeight + separatorY;
				register_items++;
			}
		}
		private void AdressManager_Paint(object sender, PaintEventArgs e)
		{
			if (has_print == 0)
			{
				// Keeps the arguments of the first paint in register_paint_eargs before the
				// buttons are built.
				this.register_paint_eargs = e;
				AdressManager_PaintRegister();
				has_print = 1;
			}
		}
		public event ButtonPressedHandler ButtonPressed;
		/// <summary>
		/// Raises the event only when something has subscribed, passing the button number and text
		/// through unchanged.
		/// </summary>
		private void AddressManager_ButtonPressed(int button_number, string button_text)
		{
			if (ButtonPressed != null)
				ButtonPressed(button_number, button_text);
		}
	}
}
