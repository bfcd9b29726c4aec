using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;



using SharpLibrary.Win32;
using SharpLibrary.Collections;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// ButtonDomainUpDown behaves exactly like the standard
	/// DomainUpDown control but with the addition of being able
	/// to place ButtonEx controls inside the contained textbox
	/// </summary>
	public class ButtonDomainUpDown : DomainUpDownEx
	{
		/// <summary>
		/// Raised when a property on the ButtonDomainUpDown has changed value
		/// </summary>
		[Category("ButtonDomainUpDown Events")]
		[Description("Raised when a property on the ButtonDomainUpDown has changed")]
		public event ButtonDomainUpDownPropertyChangedEventHandler ButtonDomainUpDownPropertyChange;

		#region Constructor / Destructor
		/// <summary>
		/// Defaults used both as field initialisers and as designer DefaultValue, so the two must
		/// stay equal.
		/// </summary>
		private const int DEFAULT_BUTTON_WIDTH   = 14;
		private const int DEFAULT_BUTTON_MARGIN  = 2;

		/// <summary>
		/// Hooks up events/create objects
		/// </summary>
		public ButtonDomainUpDown()
		{
			buttons.InsertComplete += new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
			buttons.RemoveComplete += new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
			buttons.ClearComplete  += new CollectionBaseExClearEventHandler(OnButtonClearComplete);

			buttons.InsertComplete += new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
			buttons.RemoveComplete += new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
			buttons.ClearComplete  += new CollectionBaseExClearEventHandler(OnButtonClearComplete);

			this.EditControlHandleAssigned +=new EventHandler(OnEditControlHandleAssigned);
		}

		/// <summary>
		/// Detaches events
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if(disposing)
			{
				buttons.InsertComplete -= new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
				buttons.RemoveComplete -= new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
				buttons.ClearComplete  -= new CollectionBaseExClearEventHandler(OnButtonClearComplete);

				buttons.InsertComplete -= new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
				buttons.RemoveComplete -= new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
				buttons.ClearComplete  -= new CollectionBaseExClearEventHandler(OnButtonClearComplete);

				this.EditControlHandleAssigned -=new EventHandler(OnEditControlHandleAssigned);
			}

			base.Dispose(disposing);
		}
		#endregion // Constructor / Destructor

		#region Overriden methods
		/// <summary>
		/// Fired when Font property changed
		/// </summary>
		/// <param name="e"></param>
		protected override void OnFontChanged(EventArgs e)
		{
			// Base runs first so Height already reflects the new font when the button heights are
			// derived from it.
			base.OnFontChanged(e);

			// Re-layout the buttons
			LayoutButtons();
		}

		/// <summary>
		/// Filter the windows messages
		/// </summary>
		/// <param name="m"></param>
		protected override void WndProc(ref Message m)
		{
			// Base handling runs first. The invalidation below then repaints the left buttons
			// after the edit control has prepared to paint its area beneath them.
			base.WndProc(ref m);

			switch(m.Msg)
			{
					// WM_CTLCOLOREDIT - the edit control is about to be painted
				case 0x0133:
					// Only left buttons are invalidated on this message. Right buttons are not
					// touched here.
					UpateLeftButtons();
					break;
			}
		}

		/// <summary>
		/// Fired when Enabled property changed
		/// </summary>
		/// <param name="e"></param>
		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged(e);

			// Update button's state
			UpdateButtonsEnableState();
		}

		/// <summary>
		/// Fires when the handle of the control edit control has been created
		/// </summary>
		/// <param name="e"></param>
		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated(e);

			// The edit control may not exist yet at handle creation. OnEditControlHandleAssigned
			// covers that case.
			if(editControl != null)
				LayoutButtons();
		}

		/// <summary>
		/// Called from various places to move/size the control
		/// </summary>
		/// <param name="x"></param>
		/// <param name="y"></param>
		/// <param name="width"></param>
		/// <param name="height"></param>
		/// <param name="specified"></param>
		protected override void SetBoundsCore (int x, int y, int width, int height, BoundsSpecified specified)
		{
			base.SetBoundsCore(x,y,width,height,specified);

			// Right buttons are positioned from the edit width, so every resize must move them.
			if(editControl != null)
				LayoutButtons();
		}
		#endregion // Overriden methods

		/// <summary>
		/// Fires the PropertyChanged event
		/// </summary>
		/// <param name="property"></param>
		protected virtual void OnPropertyChanged(ButtonDomainUpDownProperty property)
		{
			if(ButtonDomainUpDownPropertyChange != null)
				ButtonDomainUpDownPropertyChange(this,property);
		}

		#region Public ButtonDomainUpDown Properties
		private int  buttonsWidth = DEFAULT_BUTTON_WIDTH;
		private int  buttonsMargin = DEFAULT_BUTTON_MARGIN;

		/// <summary>
		/// Gets/sets wether a border is drawn in the buttons or note. When drawn
		/// the buttons give a 3-d feel
		/// </summary>
		[Localizable(true), Description("Allows to enable/disable drawing of the border in the buttons")]
		[DefaultValue(true)]
		[Category("ButtonDomainUpDown Properties")]
		public bool DrawButtonsBorder
		{
			get
			{
				return drawButtonsBorder;
			}
			set
			{
				// The new value is pushed to every current button. Buttons added later are not set
				// to it here.
				if(drawButtonsBorder != value)
				{
					drawButtonsBorder = value;
					SetDrawButtonBorder();
					OnPropertyChanged(ButtonDomainUpDownProperty.DrawButtonsBorder);
				}
			}
		}
		private bool drawButtonsBorder = true;

		/// <summary>
		/// Gets/sets the margin between buttons
		/// </summary>
		[Localizable(true), Description("Margin between buttons")]
		[DefaultValue(DEFAULT_BUTTON_MARGIN)]
		[Category("ButtonDomainUpDown Properties")]
		public int ButtonsMargin
		{
			get
			{
				return buttonsMargin;
			}
			set
			{
				// Negative values and unchanged values are ignored without raising
				// ButtonDomainUpDownPropertyChange.
				if(buttonsMargin != value 
					&& value >= 0)
				{
					buttonsMargin = value;

					// Re-layout the buttons
					LayoutButtons();
					OnPropertyChanged(ButtonDomainUpDownProperty.ButtonsMargin);
				}
			}
		}

		/// <summary>
		/// Gets/sets the width of the vertical buttons
		/// </summary>
		[Localizable(true), Description("The width of the buttons hosted inside the text box control")]
		[DefaultValue(DEFAULT_BUTTON_WIDTH)]
		[Category("ButtonDomainUpDown Properties")]
		public int ButtonsWidth
		{
			get
			{
				return buttonsWidth;
			}
			set
			{
				// Same rule as ButtonsMargin: negatives are dropped silently. A width of 0 is
				// accepted and hides the buttons.
				if(buttonsWidth != value 
					&& value >= 0)
				{
					buttonsWidth = value;

					// Re-layout the buttons
					LayoutButtons();
					OnPropertyChanged(ButtonDomainUpDownProperty.ButtonsWidth);
				}
			}
		}

		/// <summary>
		/// Returns the buttons collection
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Localizable(true), Description("The collection of buttons on the ButtonDomainUpDown")]
		[Category("ButtonDomainUpDown Properties")]
		public ButtonExCollection Buttons
		{
			get
			{
				return this.buttons;
			}
		}
		/// <summary>
		/// Initialised at field declaration so the constructor can subscribe to its events before
		/// any button is added.
		/// </summary>
		private ButtonExCollection buttons = new ButtonExCollection();

		/// <summary>
		/// Buttons hosted in the edit control, kept so they can be released after a clear.
		/// </summary>
		private ArrayList hostedButtons = new ArrayList();
		#endregion // Public ButtonDomainUpDown Properties

		/// <summary>
		/// Gets the count of the buttons located on the left side of the edit
		/// control.
		/// </summary>
		/// <returns></returns>
		private int GetLeftButtonsCount()
		{
			int count = 0;

			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx be = buttons[i];

				if(be.Alignment == ButtonAlignment.Left)
					count ++;
			}

			return count;
		}

		/// <summary>
		/// Gets the count of the buttons located on the right side of the edit
		/// control.
		/// </summary>
		/// <returns></returns>
		private int GetRightButtonsCount()
		{
			int count = 0;

			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx be = buttons[i];

				if(be.Alignment == ButtonAlignment.Right)
					count ++;
			}

			return count;
		}

		/// <summary>
		/// Layout the buttons
		/// </summary>
		private void LayoutButtons()
		{
			// Both sides are laid out on every call, because each side's margin depends on the
			// button counts of both sides.
			ButtonExCollection left  = GetLeftButtons();
			ButtonExCollection right = GetRightButtons();

			LayoutButtons(left, ButtonAlignment.Left);
			LayoutButtons(right, ButtonAlignment.Right);
		}

		/// <summary>
		/// Gets the buttons located on the left side of the edit control.
		/// </summary>
		/// <returns></returns>
		private ButtonExCollection GetLeftButtons()
		{
			ButtonExCollection left = new ButtonExCollection();

			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx be = buttons[i];

				if(be.Alignment == ButtonAlignment.Left)
					left.Add(be);
			}

			return left;
		}

		/// <summary>
		/// Gets the buttons located on the right side of the edit control.
		/// </summary>
		/// <returns></returns>
		private ButtonExCollection GetRightButtons()
		{
			ButtonExCollection right = new ButtonExCollection();

			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx be = buttons[i];

				if(be.Alignment == ButtonAlignment.Right)
					right.Add(be);
			}

			return right;
		}

		/// <summary>
		/// Layout the buttons specified by the collection and alignment.
		/// </summary>
		/// <param name="collection"></param>
		/// <param name="alignment"></param>
		private void LayoutButtons(ButtonExCollection collection, ButtonAlignment alignment)
		{
			// Positions and reparenting are relative to the edit window, so nothing can be laid
			// out until that window has a handle.
			if(editControl == null || editControl.Handle == IntPtr.Zero)
				return;

			// Get original window size
			Rectangle rect = WindowsAPI.GetWindowRect(editControl.Handle);

			// Reset control margins, doing this to be sure we have
		    // room for the buttons. Doing this seems to have influence
			// on rect
			SetMargins();

			int count = collection.Count;
			// X of the first right button, measured inside the edit window. Each later right
			// button steps left by width plus spacing. With an edit 100 wide and width 14: 84,
			// then 68. Left buttons go the other way at i*(width+margin)+1, so 1, then 17.
			int right = rect.Width - buttonsWidth - 2;

			// Position each button
			for(int i = 0 ; i < count ; i++)
			{
				ButtonEx be = collection[i];

				// Get buttons parent
				IntPtr hParent = WindowsAPI.GetParent(be.Handle);

				// Set new parent if required
				if(hParent != editControl.Handle)
					WindowsAPI.SetParent(be.Handle, editControl.Handle);

				// Buttons live inside the edit window and must not take focus or draw a focus
				// rectangle, so typing stays in the text.
				be.DisallowSelectable();
				be.DrawFocusRectangle = false;
				// Size and location changes are only let through between here and the reset below.
				// Everything outside this loop sees the button's bounds as fixed.
				be.AllowBoundsCore = true;

				// Size the control, allowing space if 
				// a border is required
				be.Height = this.Height - 6;

				// With version 6 common controls the button is 6 pixels shorter than the control
				// and starts one pixel down. Otherwise it is 8 pixels shorter and sits at the top.
				int vpos = 1;

				// Check if required common control version is met
				if(!WindowsAPI.IsCommonCtrl6())
				{
					be.Height = this.Height - 8;
					vpos = 0;
				}

				// Width is forced on every layout, so a width set directly on a button lasts only
				// until the next layout.
				be.Width  = buttonsWidth;
				be.Cursor = Cursors.Arrow;
				
				// Set the faded image flag to true
				be.forceFadedImage = true;

				// Set the buttons position, depending on wether it is
				// a button with left or right alignment
				if(alignment == ButtonAlignment.Left)
					be.Location = new Point(i * buttonsWidth  + buttonsMargin * i + 1, vpos);
				else
					be.Location = new Point(right - (i * buttonsWidth  + buttonsMargin * i), vpos);

				be.Visible = true;

				be.AllowBoundsCore = false;
			}
		}

		/// <summary>
		/// Sets the margins of the edit control (only if required)
		/// </summary>
		private void SetMargins()
		{
			int left   = GetLeftButtonsCount();
			int right  = GetRightButtonsCount();

			// Left margin counts one button width and one spacing per left button, plus one
			// spacing and 2 pixels more. With 2 left buttons, width 14 and margin 2: 2*14 + 2*2 +
			// 2 + 2 = 36 pixels of text inset.
			int leftm  = left * buttonsWidth  + left * buttonsMargin + buttonsMargin + 2;
			// Right margin has the same form without the extra 2. With 1 right button: 14 + 2 + 2
			// = 18.
			int rightm = right * buttonsWidth + right * buttonsMargin + buttonsMargin;

			// Set the control margins
			WindowsAPI.SendMessage(editControl.Handle, WindowsAPI.EM_SETMARGINS, 
				WindowsAPI.EC_LEFTMARGIN | WindowsAPI.EC_RIGHTMARGIN, 
				WindowsAPI.MAKELONG(leftm,rightm));
		}

		#region Collection Events
		/// <summary>
		/// Fires when an items has been added to the collection
		/// </summary>
		/// <param name="index"></param>
		/// <param name="value"></param>
		private void OnButtonInsertComplete(int index,Object value)
		{
			((ButtonEx)value).PropertyChange += new ButtonExPropertyChangedEventHandler(OnPropertyChange);
			hostedButtons.Add(value);

			// Remove from parent's collection
			if(((ButtonEx)value).Parent != null)
				((ButtonEx)value).Parent.Controls.Remove((ButtonEx)value);

			// Layout buttons
			LayoutButtons();
		}

		/// <summary>
		/// Fires when an item has been removed from the collection
		/// </summary>
		/// <param name="index"></param>
		/// <param name="value"></param>
		private void OnButtonRemoveComplete(int index,Object value)
		{
			// Any item removed from the collection is treated as a Control with a handle.
			Control ctrl = (Control)value;

			// The button is hidden before its parent is cleared. With a null parent handle, Win32
			// makes it a top-level window.
			ctrl.Visible = false;

			// Set the button's parent to null
			WindowsAPI.SetParent(ctrl.Handle, IntPtr.Zero);

			((ButtonEx)value).PropertyChange -= new ButtonExPropertyChangedEventHandler(OnPropertyChange);
			hostedButtons.Remove(value);

			// Layout buttons
			LayoutButtons();
		}

		/// <summary>
		/// Fires when an collection has been cleared
		/// </summary>
		private void OnButtonClearComplete()
		{
			// Handlers are detached, and windows hidden and unparented, for every button that was
			// hosted before the collection was cleared.
			for(int i = 0 ; i < hostedButtons.Count ; i++)
			{
				ButtonEx be = (ButtonEx)hostedButtons[i];

				be.PropertyChange -= new ButtonExPropertyChangedEventHandler(OnPropertyChange);

				be.Visible = false;

				// Set the button's parent to null
				WindowsAPI.SetParent(be.Handle, IntPtr.Zero);
			}
			hostedButtons.Clear();

			// Layout buttons
			LayoutButtons();
		}
		#endregion // Collection Events

		#region Internal Button Methods
		/// <summary>
		/// Sets the border drawing of all the buttons
		/// </summary>
		private void SetDrawButtonBorder()
		{
			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx be = buttons[i];
				be.DrawBorder = drawButtonsBorder;
			}
		}
		#endregion // Internal Button Methods

		/// <summary>
		/// Fires when a button changes one of its property values
		/// </summary>
		/// <param name="buttonEx"></param>
		/// <param name="property"></param>
		private void OnPropertyChange(ButtonEx buttonEx, ButtonExProperty property)
		{
			// Only an alignment change moves a button between sides and changes both margins, so
			// it is the only button property that triggers a relayout.
			if(property == ButtonExProperty.Alignment)
				LayoutButtons();
		}


		private void UpateLeftButtons()
		{
			// Get all the buttons located on the left of our edit control
			ButtonExCollection left  = GetLeftButtons();

			// Invalidate each button
			for(int i = 0 ; i < left.Count ; i++)
				left[i].Invalidate();
		}

		/// <summary>
		/// Sets the enable state each button depending on the state
		/// of the parent button
		/// </summary>
		private void UpdateButtonsEnableState()
		{
			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx be = buttons[i];
				
				// The buttons copy the control's state only when Enabled changes. A button added
				// afterwards keeps its own Enabled value until the next change.
				be.Enabled = this.Enabled;
			}
		}

		/// <summary>
		/// Fires when the internals EditControlHandle is created/assigned to
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void OnEditControlHandleAssigned(object sender, EventArgs e)
		{
			LayoutButtons();
		}
	}
}
