using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Windows.Forms;

using SharpLibrary.Win32;
using SharpLibrary.Collections;
using SharpLibrary.WinControls.Design;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// This class implements ButtonNumericUpDown set of features.
	/// </summary>
	public class ButtonNumericUpDown : NumericUpDownEx
    {
        #region Consts

        private const int DEFAULT_BUTTON_WIDTH = 14;
        private const int DEFAULT_BUTTON_MARGIN = 2;

        #endregion

        #region Fields

        private int buttonsWidth = DEFAULT_BUTTON_WIDTH;
        private int buttonsMargin = DEFAULT_BUTTON_MARGIN;
        private bool drawButtonsBorder = true;
        private ButtonExCollection buttons = new ButtonExCollection();
        private List<ButtonEx> trackedButtons = new List<ButtonEx>();

        #endregion

        #region Events

        /// <summary>
        /// Raised when a property on the ButtonNumericUpDown has changed
        /// </summary>
        [Category(@"ButtonNumericUpDown Events"), Description(@"Raised when a property on the ButtonNumericUpDown has changed")]
        public event ButtonNumericUpDownPropertyChangedEventHandler ButtonNumericUpDownPropertyChange;

        #endregion

        #region Construction and Destruction

        /// <summary>
        /// Creates a new instance of ButtonNumericUpDown class
        /// </summary>
        public ButtonNumericUpDown()
        {
            // Listen to events on the buttons collection
            buttons.InsertComplete += new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
            // These same handlers are subscribed again a few lines below. Every collection event
            // therefore reaches each handler twice, and both subscriptions are removed again in
            // Dispose.
            buttons.RemoveComplete += new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
            buttons.ClearComplete += new CollectionBaseExClearEventHandler(OnButtonClearComplete);

            // Listen to these events to sync the buttons with the properties on the contra
            buttons.InsertComplete += new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
            buttons.RemoveComplete += new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
            buttons.ClearComplete += new CollectionBaseExClearEventHandler(OnButtonClearComplete);

            // Listen to the EditControlHandleAssigned to layout the buttons when it is signalled
            EditControlHandleAssigned += new EventHandler(OnEditControlHandleAssigned);
        }

        /// <summary>
        /// Releases the resources used by the <see cref="ButtonNumericUpDown"/>.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // Unsubscribing only when disposing is true avoids touching managed objects during
            // finalization.
            if (disposing == true)
            {
                //stop listening to events on the buttons collection
                buttons.InsertComplete -= new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
                buttons.RemoveComplete -= new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
                buttons.ClearComplete -= new CollectionBaseExClearEventHandler(OnButtonClearComplete);

                //stop listening to these events to sync the buttons with the properties on the contra
                buttons.InsertComplete -= new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
                buttons.RemoveComplete -= new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
                buttons.ClearComplete -= new CollectionBaseExClearEventHandler(OnButtonClearComplete);

                //stop listening EditControlHandleAssigned
                EditControlHandleAssigned -= new EventHandler(OnEditControlHandleAssigned);
            }

            base.Dispose(disposing);
        }
        #endregion

        #region Overrides

        /// <summary>
        /// Specifies what happens when the ButtonNumericUpDown's font changes
        /// </summary>
        /// <param name="e"></param>
        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            // Layout is redone on font changes, since these can change the control height the
            // buttons are sized from.
            this.LayoutButtons();
        }

        /// <summary>
        /// Determines how the ButtonNumericUpDown will handle finer windows messages
        /// </summary>
        /// <param name="m">The windows message sent to the control</param>
        protected override void WndProc(ref Message m)
        {
            // The base handling runs first, so the edit control has painted before the left
            // buttons are invalidated.
            base.WndProc (ref m);

            switch(m.Msg)
            {
                // for left sided buttons also need to redraw its backgrounds
                case 0x0133: // WM_CTLCOLOREDIT
                    // WM_CTLCOLOREDIT comes when the edit control paints its background. Left
                    // buttons are invalidated after the base handling so they get repainted over
                    // it.
                    UpateLeftButtons();
                    break;
                default:
                    break;
            }
        }

        /// <summary>
        /// Handles the Changed event by raising the appropriate property changed event.
        /// </summary>
        /// <param name="e">A System.EventArgs that contains the event data.</param>
        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged (e);
            //set the corresponding value
            UpdateButtonsEnableState();
        }

        /// <summary>
        /// Handles the HandleCreated event by laying out the ButtonNumericUpDown and its text area
        /// </summary>
        /// <param name="e">A <see cref="System.EventArgs"/> that contains the event data.</param>
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated (e);

            // Layout the buttons
            if (editControl != null)
                LayoutButtons();
        }

        /// <summary>
        /// Performs the work of setting the specified bounds of this control.
        /// </summary>
        /// <param name="x">The new Left property value of the control</param>
        /// <param name="y">The new Top property value of the control.</param>
        /// <param name="width">The new Width property value of the control.</param>
        /// <param name="height">The new Height property value of the control.</param>
        /// <param name="specified">A bitwise combination of the BoundsSpecified values.</param>
        protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
        {
            // Layout runs after the base call so that Height already holds the new size. Button
            // heights are derived from it.
            base.SetBoundsCore (x, y, width, height, specified);

            // Layout the buttons
            if (this.editControl != null )
                LayoutButtons();

        }

        /// <summary>
        /// Allows subclasses to raise the ButtonNumericUpDownPropertyChange event
        /// </summary>
        /// <param name="property">The ButtonNumericUpDownProperty that has changed</param>
        protected virtual void OnPropertyChanged(ButtonNumericUpDownProperty property)
        {
            // Notify that a property has changed
            if (this.ButtonNumericUpDownPropertyChange != null)
                this.ButtonNumericUpDownPropertyChange(this, property);

        }

        #endregion

        #region Public Properties

        /// <summary>
        /// Allows to enable/disable drawing of the border in the buttons
        /// </summary>
        [Localizable(true), Category(@"ButtonNumericUpDown Properties"), Description(@"Allows to enable/disable drawing of the border in the buttons")]
        [DefaultValue(true)]
        public bool DrawButtonsBorder
        {
            get
            {
                return drawButtonsBorder;
            }
            set
            {
                if(drawButtonsBorder != value)
                {
                    drawButtonsBorder = value;
                    // The new value is stored before being pushed to every button, so the buttons
                    // read the updated field.
                    this.SetDrawButtonBorder();
                    OnPropertyChanged(ButtonNumericUpDownProperty.DrawButtonsBorder);
                }
            }
        }

        /// <summary>
        /// Margin between buttons
        /// </summary>
        [Localizable(true), Category(@"ButtonNumericUpDown Properties"), Description(@"Margin between buttons")]
        [DefaultValue(DEFAULT_BUTTON_MARGIN)]
        public int ButtonsMargin
        {
            get
            {
                return this.buttonsMargin;
            }
            set
            {
                // Negative values are silently ignored. Equal values skip both the layout and the
                // change event.
                if(this.buttonsMargin != value && value>=0)
                {
                    this.buttonsMargin = value;
                    this.LayoutButtons();
                    OnPropertyChanged(ButtonNumericUpDownProperty.ButtonsMargin);
                }
            }
        }

        /// <summary>
        /// The width of the buttons hosted inside the text box control
        /// </summary>
        [Localizable(true), Category(@"ButtonNumericUpDown Properties"), Description(@"The width of the buttons hosted inside the text box control"), DefaultValue(DEFAULT_BUTTON_WIDTH)]
        public int ButtonsWidth
        {
            get
            {
                return this.buttonsWidth;
            }
            set
            {
                // Negative widths are rejected the same way as negative margins. A zero width is
                // accepted.
                if (this.buttonsWidth != value && value>=0)
                {
                    this.buttonsWidth = value;
                    this.LayoutButtons();
                    OnPropertyChanged(ButtonNumericUpDownProperty.ButtonsWidth);
                }
            }
        }

        /// <summary>
        /// The collection of buttons on the ButtonNumericUpDown
        /// </summary>
        [Localizable(true), Category(@"ButtonNumericUpDown Properties"), Description(@"The collection of buttons on the ButtonNumericUpDown"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonExCollection Buttons
        {
            get
            {
                return this.buttons;
            }
        }


        #endregion

        private void SetMargins()
        {
            int leftWidth = this.GetLeftButtonsCount();
            int rightWidth = this.GetRightButtonsCount();

            // Each margin is one button width plus one spacing per button, plus one spacing of
            // slack. With the defaults and two left buttons: 2*14 + 2*2 + 2 + 2 = 36 pixels. The
            // left side gets 2 extra pixels because left buttons start at x = 1.
            int left = leftWidth * this.buttonsWidth + leftWidth * this.buttonsMargin + this.buttonsMargin + 2;
            int right = rightWidth * this.buttonsWidth + rightWidth * this.buttonsMargin + this.buttonsMargin;
            
            // Both edit margins are set in one message. MAKELONG packs the left margin in the low
            // word and the right margin in the high word.
            WindowsAPI.SendMessage(this.editControl.Handle, (int)WindowsAPI.EditMessages.EM_SETMARGINS, (int)WindowsAPI.EditMargins.EC_RIGHTMARGIN|(int)WindowsAPI.EditMargins.EC_LEFTMARGIN,
                WindowsAPI.MAKELONG((int)left, (int)right));
        }

        private int GetLeftButtonsCount()
        {
            int count = 0;
            for(int i = 0; i < this.buttons.Count; i++)
            {
                ButtonEx button = this.buttons[i];
                if (button.Alignment == ButtonAlignment.Left)
                {
                    count++;
                }
            }
            return count;
        }

        private int GetRightButtonsCount()
        {
            int count = 0;
            for(int i = 0; i < this.buttons.Count; i++)
            {
                ButtonEx button = this.buttons[i];
                if (button.Alignment == ButtonAlignment.Right)
                {
                    count++;
                }
            }
            return count;
        }

        private void LayoutButtons()
        {
            ButtonExCollection leftCollection = this.GetLeftButtons();
            ButtonExCollection rightCollection = this.GetRightButtons();

            this.LayoutButtons(leftCollection, ButtonAlignment.Left);
            this.LayoutButtons(rightCollection, ButtonAlignment.Right);
        }

        private ButtonExCollection GetLeftButtons()
        {
            ButtonExCollection collection = new ButtonExCollection();
            for(int i = 0; i < this.buttons.Count; i++)
            {
                ButtonEx button = this.buttons[i];
                if (button.Alignment == ButtonAlignment.Left)
                {
                    collection.Add(button);
                }
            }
            return collection;
        }

        private ButtonExCollection GetRightButtons()
        {
            ButtonExCollection collection = new ButtonExCollection();
            for(int i = 0; i < this.buttons.Count; i++)
            {
                ButtonEx button = this.buttons[i];
                if (button.Alignment == ButtonAlignment.Right)
                {
                    collection.Add(button);
                }
            }
            return collection;
        }

		private void LayoutButtons(ButtonExCollection collection, ButtonAlignment alignment)
		{
            // Can't layout the buttons if the control doesn't have a handle
            if (this.editControl == null || this.editControl.Handle == IntPtr.Zero)
                return;

			// Get text area rect
			Rectangle textAreaRect = WindowsAPI.GetWindowRect(this.editControl.Handle);

            // Margins are recomputed on every call from the full button list, not just this
            // collection. This call runs once for the left collection and again for the right.
            this.SetMargins();

			int count = collection.Count;
			int buttonWidth = this.buttonsWidth;
			// Right-aligned buttons are placed leftward from this x. The 2 pixels keep the
			// rightmost button off the text area edge.
			int buttonRightOffset = textAreaRect.Width - buttonWidth - 2;
			int buttonMargin = this.buttonsMargin;

			// Layout all buttons
			for (int i = 0; i < count; i++)
			{
                ButtonEx button = collection[i];
				
				// Reparent the button so the parent is edit child window
				// now our buttons will hover above the text
                IntPtr hParent = WindowsAPI.GetParent(button.Handle);
                // A button must be a child of the edit window to be drawn over the text area.
                // Reparenting only happens when it is needed, so repeated layouts don't reparent
                // again.
                if (hParent != this.editControl.Handle)
                    WindowsAPI.SetParent(button.Handle, this.editControl.Handle);

                // no need to draw inactive focus border
                button.DisallowSelectable();
                button.DrawFocusRectangle = false;

                // Size and location changes are allowed only between this line and the reset at
                // the end of the loop. Bounds set outside that window may be ignored by the
                // button.
                button.AllowBoundsCore = true;
				// if comctrl 6 use full width
				button.Height = Height - 6;

				// Without common controls 6, the button is 2 pixels taller and moves to y = 0.
				int y = 1;

				// if not respect XP style 
                if (WindowsAPI.IsCommonCtrl6()==false)
				{
					// increase the height
					button.Height = this.Height - 8;
					// and move the button a level up
					y = 0;
				}

                button.Width = buttonWidth;
				// hack, if the button is static the forms/designer will force cursor to Arrow
                button.Cursor = Cursors.Arrow;
                // just for hack
                button.forceFadedImage = true;

				// set button position
				if (alignment == ButtonAlignment.Left)
				{
                    // Left buttons step rightward by width plus spacing from x = 1. With the
                    // defaults, button 2 sits at 2*14 + 2*2 + 1 = 33.
                    button.Location = new Point(i * buttonWidth + (buttonMargin) * i + 1, y);
				}
				else
				{
                    // Right buttons step leftward from the right offset, so index 0 is the
                    // rightmost button.
                    button.Location = new Point(buttonRightOffset - (i * buttonWidth + buttonMargin * i), y);
				}
                button.Visible = true;
                // This closes the bounds window again, so the parent layout cannot move the
                // buttons later.
                button.AllowBoundsCore = false;
			}

		}
        #region Button Event Handling
        private void OnButtonInsertComplete(int index, object value)
        {
            ButtonEx button = value as ButtonEx;
            // Buttons are watched so an alignment change moves them to the other side.
            button.PropertyChange += new ButtonExPropertyChangedEventHandler(OnPropertyChange);
            this.trackedButtons.Add(button);

            // Any earlier parent is detached first, so the button is owned only by this control's
            // edit window once laid out.
            if (button.Parent != null)
            {
                button.Parent.Controls.Remove(button);
            }

            this.LayoutButtons();
        }

        private void OnButtonRemoveComplete(int index, object value)
        {
            Control control = value as Control;
            // The button is hidden and unparented before layout. That way the margins and
            // positions computed next no longer include it.
            control.Visible = false;
            // we need it for hack to clean up background
            WindowsAPI.SetParent(control.Handle, IntPtr.Zero);

            ButtonEx button = value as ButtonEx;
            // Unsubscribing with a new delegate works because delegates with the same target and
            // method compare equal.
            button.PropertyChange -= new ButtonExPropertyChangedEventHandler(OnPropertyChange);
            this.trackedButtons.Remove(button);

            this.LayoutButtons();
        }

        /// <summary>
        /// By the time this event is raised the collection may already be empty, so the buttons
        /// tracked on insert are released instead, and then the layout runs.
        /// </summary>
        private void OnButtonClearComplete()
        {
            // Stop listening to the button events
            for (int i = 0; i < this.trackedButtons.Count; i++)
            {
                ButtonEx button = this.trackedButtons[i];
                button.PropertyChange -= new ButtonExPropertyChangedEventHandler(OnPropertyChange);
                button.Visible = false;
                // we need it for hack to clean up background
                WindowsAPI.SetParent(button.Handle, IntPtr.Zero);
            }
            this.trackedButtons.Clear();

            this.LayoutButtons();
        }

        private void SetDrawButtonBorder()
        {
            for (int i = 0; i < this.buttons.Count; i++)
            {
                ButtonEx button = this.buttons[i];
                button.DrawBorder = this.drawButtonsBorder;
            }
        }

        private void OnPropertyChange(ButtonEx buttonEx, ButtonExProperty property)
        {
            // Only alignment changes cause a relayout. Other button property changes are left to
            // the button itself.
            if (property == ButtonExProperty.Alignment)
            {
                LayoutButtons();
            }
        }
        #endregion

        private void UpateLeftButtons()
        {
            // we need to redraw left sided buttons 
            ButtonExCollection leftCollection = this.GetLeftButtons();
            for(int i = 0; i < leftCollection.Count; i++)
            {
                leftCollection[i].Invalidate();
            }
        }

        private void UpdateButtonsEnableState()
        {
            for (int i = 0; i < this.buttons.Count; i++)
            {
                ButtonEx button = this.buttons[i];
                // Each button is forced to match the control's enabled state. An Enabled value set
                // on a single button is overwritten whenever the control's state changes.
                button.Enabled = this.Enabled;
            }
        }

        private void OnEditControlHandleAssigned(object sender, EventArgs e)
        {
            // when handle assigned no need to wait for handle many controls are gone
            this.LayoutButtons();
        }
    }

}
