using System;
using System.Windows.Forms;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;

using SharpLibrary.Collections;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A ComboBox that allows to host buttons on its left and right sides
	/// </summary>
	[ToolboxItem(true)]
	[System.ComponentModel.Designer(typeof(SharpLibrary.Designers.CheckComboBoxDesigner))]
	public class ButtonCheckComboBox : CheckComboBox
	{
		//_____________________________________________________________
		#region Constants
		private const int DEFAULT_BUTTON_WIDTH			= 14;
		private const int DEFAULT_BUTTON_MARGIN			= 2;
		private const int DEFAULT_BUTTON_TOP_MARGIN		= 2;
		#endregion

		//_____________________________________________________________
		#region Events
		//Delegates
		[ Description("Raised when a property on the ButtonCheckComboBox has changed")]
		[Category("ButtonCheckComboBox Events")] 
		public event SharpLibrary.WinControls.ButtonCheckComboBoxPropertyChangedEventHandler ButtonCheckComboBoxPropertyChange;
		#endregion

		//_____________________________________________________________
		#region Properties
		private int		buttonsWidth		= 14;
		private int		buttonsMargin		= 2;
		private int		buttonsTopMargin	= 2;
		private bool	drawButtonsBorder	= true;
		private ButtonExCollection buttons	= new ButtonExCollection();
		private List<ButtonEx> hostedButtons = new List<ButtonEx>();
		#endregion
		
		//_____________________________________________________________
		#region Constructors
		public ButtonCheckComboBox() : base()
		{
			InternalConstructor();
		}

		public ButtonCheckComboBox(bool toolBarUse) : base(toolBarUse)
		{
			InternalConstructor();
		}

		/// <summary>
		/// All constructors will execute it.
		/// </summary>
		private void InternalConstructor()
		{
			// The edit area is a fixed list, so typed text never competes with the hosted buttons.
			DropDownStyle			= ComboBoxStyle.DropDownList;			

			buttons.InsertComplete	+= new CollectionBaseExChangedEventHandler(this.OnButtonInsertComplete);
			buttons.RemoveComplete	+= new CollectionBaseExChangedEventHandler(this.OnButtonRemoveComplete);
			buttons.ClearComplete	+= new CollectionBaseExClearEventHandler(this.OnButtonClearComplete);
			
			buttons.InsertComplete	+= new CollectionBaseExChangedEventHandler(this.OnButtonInsertComplete);
			buttons.RemoveComplete	+= new CollectionBaseExChangedEventHandler(this.OnButtonRemoveComplete);
			buttons.ClearComplete	+= new CollectionBaseExClearEventHandler(this.OnButtonClearComplete);
		}
		#endregion
		
		//_____________________________________________________________
		#region Overriden Methods
		protected override void OnHandleCreated(EventArgs e)
		{
			// Layout depends on ClientRectangle and Height, so it is redone once the window handle
			// exists.
			base.OnHandleCreated (e);
			LayoutButtons();
		}
		
		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
		{
			// The right-side positions depend on the current width, so every bounds change
			// repositions all buttons.
			base.SetBoundsCore (x, y, width, height, specified);
			LayoutButtons();
		}

		/// <summary>
		/// Overriden for in order to allow the buttons to be hosted inside the text box control.
		/// </summary>
		protected override int GetLeftEdgeMargin(bool edit)
		{
			//Only for the edit, we need to return an extra space that we
			//can host our buttons...
			//----
			if(edit == false)
				return base.GetLeftEdgeMargin (edit);

			// Margins are computed on first request after a layout and reused. The left margin can never be
			// 0 after SetMargins because of the extra 2, but the right margin is 0 when there are
			// no right buttons and buttonsMargin is 0, so it is recomputed on every call in that
			// case.
			if(leftMargin == 0)
				SetMargins();
			
			return leftMargin;
		}

		/// <summary>
		/// Overriden for in order to allow the buttons to be hosted inside the text box control.
		/// </summary>
		protected override int GetRightEdgeMargin(bool edit)
		{
			if(edit == false)
				return base.GetRightEdgeMargin (edit);

			if(rightMargin == 0)
				SetMargins();
			
			return rightMargin;
		}
		#endregion

		//_____________________________________________________________
		#region Private Methods
		private int leftMargin;
		private int rightMargin;
		private void SetMargins()
		{
			int leftButtonsCount  = GetLeftButtonsCount();
			int rightButtonsCount = GetRightButtonsCount();
			

			//The left edge margin will be used to host the buttons,
			//so we add the required space for them...
			leftMargin  = (leftButtonsCount * buttonsWidth) + leftButtonsCount * buttonsMargin + buttonsMargin + 2;
			rightMargin = (rightButtonsCount * buttonsWidth) + rightButtonsCount * buttonsMargin + buttonsMargin;
		}

		private int GetLeftButtonsCount()
		{
			int counter = 0;
			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx button = buttons[i];
				if(button.Alignment == ButtonAlignment.Left)
					counter ++;
			}
			return counter;
		}

		/// <summary>
		/// Returns the number of buttons aligned to the right side
		/// </summary>
		/// <returns></returns>
		private int GetRightButtonsCount()
		{
			int counter = 0;
			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx button = buttons[i];
				if(button.Alignment == ButtonAlignment.Right)
					counter ++;
			}
			return counter;
		}
		
		/// <summary>
		/// Layout the buttons (add controls to ButtonEdit.Controls) but knowing
		/// that the text box is already drawn in its real dimensions and background
		/// </summary>
		private void LayoutButtons()
		{
			leftMargin  = 0;
			rightMargin = 0;
			// Both sides are laid out from fresh filtered collections, so a button's index within
			// its own side decides its position.
			ButtonExCollection leftButtons  = GetLeftButtons();
			ButtonExCollection rightButtons = GetRightButtons();

			LayoutButtons(leftButtons	, ButtonAlignment.Left);
			LayoutButtons(rightButtons	, ButtonAlignment.Right);
		}

		/// <summary>
		/// Returns a collection  with all the buttons that
		/// are supposed to be at the left side of the component
		/// </summary>
		/// <returns></returns>
		private ButtonExCollection GetLeftButtons()
		{
			ButtonExCollection leftButtons = new ButtonExCollection();
			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx button = buttons[i];
				if(button.Alignment == ButtonAlignment.Left)
					leftButtons.Add(button);
			}
			return leftButtons;
		}

		/// <summary>
		/// Returns a collection  with all the buttons that
		/// are supposed to be at the right side of the component
		/// </summary>
		/// <returns></returns>
		private ButtonExCollection GetRightButtons()
		{
			ButtonExCollection rightButtons = new ButtonExCollection();
			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx button = buttons[i];
				if(button.Alignment == ButtonAlignment.Right)
					rightButtons.Add(button);
			}
			return rightButtons;
		}

		private void LayoutButtons(ButtonExCollection collection, ButtonAlignment alignment)
		{
			Rectangle rect = this.ClientRectangle;
			int count = collection.Count;
			// Right-side buttons are placed from the right edge inward, leaving room for one
			// button, the drop-down arrow and 4 pixels. Each further button moves left by one
			// width plus one margin.
			int rightButtonLeft = rect.Width - (this.buttonsWidth + arrowWidth + 2 + 2);

			for(int i = 0 ; i < count ; i ++)
			{
				ButtonEx button = collection[i];
				
				// LayoutButtons runs on every resize and collection change, so a button is added
				// to Controls only once.
				if(Controls.Contains(button) == false)
					Controls.Add(button);
				
				button.DisallowSelectable();
				button.DrawFocusRectangle = false;
				// Size and location are set only while AllowBoundsCore is true, and it is turned
				// off again after the button is placed.
				button.AllowBoundsCore = true;

				// The button fills the height minus the top margin on both sides and 2 pixels of
				// border. A 21-pixel control with top margin 2 gives 21 - 6 = 15.
				button.Height	= this.Height - (this.buttonsTopMargin * 2 + 2);
				button.Width	= this.buttonsWidth;
				button.Cursor	= Cursors.Arrow;
				button.forceFadedImage = true;

				//Check the alignment
				if(alignment == ButtonAlignment.Left)
					button.Location = new Point( (i * this.buttonsWidth) + (this.buttonsMargin * i) + 5, this.buttonsTopMargin + 1);
				else
					button.Location = new Point( rightButtonLeft - ((i * this.buttonsWidth) + (this.buttonsMargin * i)), this.buttonsTopMargin + 1);

				button.Visible	= true;
				button.AllowBoundsCore = false;
			}
		}
		#endregion

		//_____________________________________________________________
		#region Event Handlers
		private void OnButtonInsertComplete(int index, object value)
		{
			//Attach the event for when the button changes its alignment
			ButtonEx button = (ButtonEx) value;
			// Listening to each button lets an alignment change move it to the other side.
			button.PropertyChange += new ButtonExPropertyChangedEventHandler(this.OnPropertyChange);
			hostedButtons.Add(button);
			
			//Remove it to avoid the Exception generated by the collection check
			if(button.Parent != null)
				button.Parent.Controls.Remove(button);

			LayoutButtons();
		}

		private void OnButtonRemoveComplete(int index, object value)
		{
			Control control = (Control) value;
			
			control.Visible	= false;

			// The removed button is hidden and its window is detached from this control through
			// the Win32 SetParent call, so it no longer draws inside the edit area.
			WindowsAPI.SetParent(control.Handle, IntPtr.Zero);

			ButtonEx button = (ButtonEx) value;
			// Removing a new delegate built from the same target and method unsubscribes the
			// handler attached on insert.
			button.PropertyChange -= new ButtonExPropertyChangedEventHandler(this.OnPropertyChange);
			hostedButtons.Remove(button);
			
			LayoutButtons();
		}

		private void OnButtonClearComplete()
		{
			for(int i = 0 ; i < hostedButtons.Count ; i++)
			{
				ButtonEx button = hostedButtons[i];
				button.PropertyChange -= new ButtonExPropertyChangedEventHandler(this.OnPropertyChange);
				// Each remaining button is unhooked and its window is unparented the same way as a
				// single removal.
				button.Visible = false;
				Controls.Remove(button);
				WindowsAPI.SetParent(button.Handle, IntPtr.Zero);
			}
			hostedButtons.Clear();
			LayoutButtons();
		}
		#endregion

		//_____________________________________________________________
		#region Methods

		protected virtual void OnButtonCheckComboBoxPropertyChange(ButtonCheckComboBoxProperty property)
		{
			// With no subscribers the event field is null and nothing is raised.
			if(ButtonCheckComboBoxPropertyChange != null)
				ButtonCheckComboBoxPropertyChange(this, property);
		}
		#endregion
		
		//_____________________________________________________________
		#region Public Properties
		/// <summary>
		/// Allows to enable/disable drawing of the border in the buttons
		/// </summary>
		///
		[Category("ButtonCheckComboBox Properties")]
		[DefaultValue(true)]
		[Localizable (true) ]
		[Description("Allows to enable/disable drawing of the border in the buttons")]
		public bool DrawButtonsBorder
		{
			set
			{
				if(drawButtonsBorder != value)
				{
					drawButtonsBorder = value;
					// The new border setting is pushed to every button already in the collection.
					SetDrawButtonBorder();
					OnButtonCheckComboBoxPropertyChange(ButtonCheckComboBoxProperty.DrawButtonsBorder);
				}
			}
			get
			{
				return drawButtonsBorder;
			}
		}

		/// <summary>
		/// Draws the border on the buttons
		/// </summary>
		private void SetDrawButtonBorder()
		{
			for(int i = 0 ; i < buttons.Count ; i++)
			{
				ButtonEx button  = buttons[i];
				button.DrawBorder = drawButtonsBorder;
			}
		}
		/// <summary>
		/// The margin between the buttons and the edge of the TextBox
		/// </summary>
		///
		[DefaultValue(DEFAULT_BUTTON_TOP_MARGIN)]
		[Category("ButtonCheckComboBox Properties")]
		[Localizable (true) ]
		[Description("The margin between the buttons and the edge of the TextBox")]
		public int ButtonsTopMargin
		{
			set
			{
				if(buttonsTopMargin != value)
				{
					// Only 0, 1 and 2 are accepted. Any other value is silently ignored, with no
					// layout and no event.
					if(value == 0 || value == 1 || value == 2)
					{
						buttonsTopMargin = value;
						LayoutButtons();
						OnButtonCheckComboBoxPropertyChange(ButtonCheckComboBoxProperty.ButtonsTopMargin);
					}
				}
			}
			get
			{
				return buttonsTopMargin;
			}
		}
		
		/// <summary>
		/// Margin between buttons
		/// </summary>
		///
		[DefaultValue(DEFAULT_BUTTON_MARGIN)]
		[Description("Margin between buttons")]
		[Category("ButtonCheckComboBox Properties")]
		[Localizable (true) ]
		public int ButtonsMargin
		{
			set
			{
				// Negative margins are ignored. Zero is allowed and makes the buttons touch.
				if(buttonsMargin != value && value >= 0)
				{
					buttonsMargin = value;
					LayoutButtons();
					OnButtonCheckComboBoxPropertyChange(ButtonCheckComboBoxProperty.ButtonsMargin);
				}
			}
			get
			{
				return buttonsMargin;
			}
		}

		[Description("The width of the buttons hosted inside the text box control")]
		[DefaultValue(DEFAULT_BUTTON_WIDTH)]
		[Category("ButtonCheckComboBox Properties")]
		[Localizable (true) ]
		public int ButtonsWidth
		{
			set
			{
				// Negative widths are ignored. Zero is accepted and makes the buttons invisible
				// but still counted.
				if(buttonsWidth != value  && value >= 0)
				{
					buttonsWidth = value;
					LayoutButtons();
					OnButtonCheckComboBoxPropertyChange(ButtonCheckComboBoxProperty.ButtonsWidth);
				}
			}
			get
			{
				return buttonsWidth;
			}
		}

		/// <summary>
		/// The collection of buttons hosted inside the ButtonComboBox
		/// </summary>
		[Category("ButtonCheckComboBox Properties")]
		[Description("The collection of buttons on the left side of the ButtonComboBox")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Localizable (true) ]
		public ButtonExCollection Buttons
		{
			get
			{
				return buttons;
			}
		}
		
		private void OnPropertyChange(ButtonEx buttonEx, ButtonExProperty property)
		{
			// Only an alignment change affects placement. Other button property changes need no
			// relayout.
			if(property == ButtonExProperty.Alignment)
			{
				//We need to relayout the buttons because they need to hosted by another side
				LayoutButtons();
			}
		}
		#endregion

		//_____________________________________________________________
		#region Public Methods
		/// <summary>
		/// Paints all the left buttons. Internal use only!
		/// </summary>
		private void UpateLeftButtons()
		{
			ButtonExCollection leftButtons = GetLeftButtons();
			for(int i = 0 ; i < leftButtons.Count ; i++)
			{
				ButtonEx button = leftButtons[i];
				button.Invalidate();
			}
		}


		#endregion

		//_____________________________________________________________
		#region Private Methods
		private void UpdateButtonsEnableState()
		{
			for(int i = 0 ; i < buttons.Count ; i ++)
			{
				ButtonEx button = (ButtonEx)buttons[i];
				button.Enabled = Enabled;
				
			}
			this.Refresh();
		}
	#endregion
}

	/// <summary>
	/// Defines the default method signature that methods must have to respond 
	/// to ButtonCheckComboBox Change events.
	/// </summary>
	public delegate void ButtonCheckComboBoxPropertyChangedEventHandler(ButtonCheckComboBox sender, ButtonCheckComboBoxProperty property);
}
