/*
 * Draws a button for an AddressManager in one of three states held in DrawState (0 deactive, 1
 * hover, 2 active) and changes that state on mouse events. Pressing it finds the parent's active
 * button through p.buttons and p.register_active_item, sets that button back to deactive and
 * repaints it. It then makes itself active, stores its own item index in the parent and raises
 * ButtonPressed with that index and its text. Mouse enter and mouse up set hover, and mouse leave
 * clears it, but none of them change an active button.
 */
#region Using directives

using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Windows.Forms;

#endregion

namespace SharpLibrary.WinControls
{
	public class AddressManagerButton : System.Windows.Forms.UserControl
	{

		/// <summary>
		/// These are the three values DrawState takes, and the paint routine picks a fill and
		/// border for each.
		/// </summary>
		private int ITEM_DEACTIVE = 0;

		private int ITEM_HOVER = 1;

		private int ITEM_ACTIVE = 2;

		/// <summary>
		/// Painting uses this size, not the control's own size, so it bounds both the rectangle and
		/// the centring of the text.
		/// </summary>
		private int item_width;

		private int item_height;

		private string buttontext;

		/// <summary>
		/// The value -1 matches no paint branch and would draw only the text, but the constructor
		/// always replaces it.
		/// </summary>
		public int DrawState = -1;

		private PaintEventArgs register_paint_eargs;

		public AddressManager p;


		/// <summary>
		/// This index is passed to ButtonPressed handlers and written to the parent as its active
		/// item.
		/// </summary>
		private int selected_item;

		#region Constructor & Destructor

		public AddressManagerButton(AddressManager parent, int itemwidth, int itemheight, string text, int btnDrawState, int item)
			: base()
		{
			this.item_width = itemwidth;
			this.item_height = itemheight;
			this.DrawState = btnDrawState;
			this.buttontext = text;
			this.p = parent;
			this.selected_item = item;
			this.InitializeComponent();
		}

		#endregion

		/// <summary>
		/// Fills and outlines the rectangle from p1 to p2 in the given state, then draws the text
		/// centred across item_width and resting on the bottom edge.
		/// </summary>
		private void AdressManagerButton_PaintRegister_OneItem(PaintEventArgs e, Point p1, Point p2, int btnDrawState)
		{
			if (btnDrawState == this.ITEM_DEACTIVE)
			{
				e.Graphics.FillRectangle(new SolidBrush(SystemColors.Control), p1.X, p1.Y, p2.X - p1.X, p2.Y - p1.Y);
				e.Graphics.DrawLine(Pens.LightGray, p1.X, p1.Y, p2.X, p1.Y);
				e.Graphics.DrawLine(Pens.LightGray, p1.X, p1.Y, p1.X, p1.Y + (p2.Y - p1.Y));
				e.Graphics.DrawLine(Pens.DarkGray, p1.X, p2.Y, p2.X, p2.Y);
				e.Graphics.DrawLine(Pens.DarkGray, p2.X, p1.Y, p2.X, p2.Y);


			}
			else if (btnDrawState == this.ITEM_ACTIVE)
			{

				e.Graphics.FillRectangle(new SolidBrush(Color.FromArgb(63, 121, 214)), p1.X, p1.Y, p2.X - p1.X, p2.Y - p1.Y);
				e.Graphics.DrawRectangle(new Pen(new SolidBrush(Color.FromArgb(49, 106, 197)), 1f), p1.X, p1.Y, p2.X - p1.X, p2.Y - p1.Y);
			}
			if (btnDrawState == this.ITEM_HOVER)
			{
				e.Graphics.FillRectangle(new SolidBrush(Color.FromArgb(193, 210, 238)), p1.X, p1.Y, p2.X - p1.X, p2.Y - p1.Y);
				e.Graphics.DrawRectangle(new Pen(new SolidBrush(Color.FromArgb(49, 106, 197)), 1f), p1.X, p1.Y, p2.X - p1.X, p2.Y - p1.Y);
			}

			string mystring = this.buttontext;
			Font myfontMessageText = new Font("Tahoma", 8f, FontStyle.Regular);
			SizeF myReference = new SizeF(500.0f, 30f);
			StringFormat mysf = new StringFormat();
			int p3;
			int p4;
			SizeF textDimension = new SizeF();
			textDimension = e.Graphics.MeasureString(mystring, myfontMessageText, myReference, mysf, out p3, out p4);
			// Adding 4 here and 4 again below cancels out, so the text top sits at p2.Y minus the
			// measured height, e.g. item_height 30 and measured 13 give y 17. For x, item_width 80
			// and text width 40 give 20.
			textDimension.Height += 4f;

			// draw the text of the button
			e.Graphics.DrawString(mystring, myfontMessageText, Brushes.Black, new PointF(p1.X + this.item_width / 2 - textDimension.Width / 2, p2.Y - textDimension.Height + 4), mysf);
		}

		#region Component designer

		private void InitializeComponent()
		{
			this.BackColor = Color.Black;
			this.Name = "AddressManagerButton";
			this.Load += new System.EventHandler(this.AddressManagerButton_Load);
			this.MouseUp += new System.Windows.Forms.MouseEventHandler(this.AddressManagerButton_MouseUp);
			this.Paint += new System.Windows.Forms.PaintEventHandler(this.AddressManagerButton_Paint);
			this.MouseEnter += new System.EventHandler(this.AddressManagerButton_MouseEnter);
			this.MouseMove += new MouseEventHandler(AddressManagerButton_MouseMove);
			this.MouseLeave += new System.EventHandler(this.AddressManagerButton_MouseLeave);
			this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.AddressManagerButton_MouseDown);
		}

		#endregion

		private void AddressManagerButton_Load(object sender, System.EventArgs e)
		{

		}

		private void AddressManagerButton_Paint(System.Object sender, PaintEventArgs e)
		{
			this.register_paint_eargs = e;
			this.AdressManagerButton_PaintRegister_OneItem(e, new Point(0, 0), new Point(this.item_width, this.item_height), this.DrawState);
		}

		private void AddressManagerButton_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			
		}

		private void AddressManagerButton_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// A negative index means no button is active yet, so there is nothing to clear.
			if (this.p.register_active_item >= 0)
			{
				this.p.buttons[this.p.register_active_item].DrawState = this.ITEM_DEACTIVE;
				this.p.buttons[this.p.register_active_item].Refresh();
			}

			this.DrawState = this.ITEM_ACTIVE;
			this.p.register_active_item = this.selected_item;
			// Handlers run before this button repaints, and the parent already points at this
			// item.
			this.cr(this.selected_item, this.buttontext);
			this.Refresh();

		}

		private void AddressManagerButton_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if (this.DrawState != this.ITEM_ACTIVE)
			{
				this.DrawState = this.ITEM_HOVER;
				this.Refresh();
			}
		}

		private void AddressManagerButton_MouseEnter(object sender, System.EventArgs e)
		{
			if (this.DrawState != this.ITEM_ACTIVE)
			{
				this.DrawState = this.ITEM_HOVER;
				this.Refresh();
			}
		}

		private void AddressManagerButton_MouseLeave(object sender, System.EventArgs e)
		{
			// Only hover falls back, so leaving an active button keeps it highlighted.
			if (this.DrawState == this.ITEM_HOVER)
			{
				this.DrawState = this.ITEM_DEACTIVE;
				this.Refresh();
			}
		}

		public delegate void ButtonPressedHandler(int button_number, string button_text);
		/// <summary>
		/// The public ButtonPressed event adds and removes handlers on this field.
		/// </summary>
		private ButtonPressedHandler cr;
		public event ButtonPressedHandler ButtonPressed
		{
			add
			{
				this.cr += value;
			}
			remove
			{
				this.cr -= value;
			}
		}
	}

}
