/*
 * Hosts ButtonEx controls inside the edit child of a combo box. Adding, removing or clearing
 * entries in Buttons raises collection events. Their handlers reparent each button into or out of
 * the edit window, track it in hostedButtons and lay everything out again. Layout splits the
 * buttons by alignment, sets the edit control's left and right margins so typed text stays clear
 * of them, and places each button from the left edge or the right edge. Layout only runs once the
 * base class's editHook exists and has a window handle. Font, bounds, handle, margin, width and
 * alignment changes all trigger it again.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Windows.Forms;
using SharpLibrary.Win32;
using SharpLibrary.Collections;
using SharpLibrary.Designers;

namespace SharpLibrary.WinControls
{
    /// <summary>				
    /// A combo box that hosts ButtonEx controls inside its edit portion.
    /// </summary>				
    // *************************************************************************
    //                        IMPLEMENTATION NOTES		
    //                         --------------------
    //
    // - This control is derived from the TextComboBox so it has all the same
    //	 capabilities as TextComboBox.			
    // - We host ButtonEx control into a TextComboBox control. The TextComboBox 
    // creates an EditHook in order to hook the child TextBox control. So we can
    // receive all messages targeted at this TextBox.
    // - Always DropDown
    // *************************************************************************
    [
    Designer(typeof(ButtonComboBoxDesigner)),
    DefaultEvent("ButtonComboBoxPropertyChange"),
    ]
    public class ButtonComboBox : TextComboBox
    {
        /// <summary>
        /// Pixel sizes: 14 is each button's width and 2 is the gap between buttons and at the ends.
        /// </summary>
        private const int DEFAULT_BUTTON_WIDTH  = 14;
        private const int DEFAULT_BUTTON_MARGIN = 2;
        // buttons width ( do not confuze with Height )
        private int buttonsWidth    = DEFAULT_BUTTON_WIDTH;
        // buttons margin
        private int buttonsMargin   = DEFAULT_BUTTON_MARGIN;
        // draw buttons border
        private bool drawButtonsBorder = true;
        /// <summary>
        /// Events
        /// </summary>
        /// Name: ButtonComboBoxPropertyChange
        /// Type: ButtonComboBoxPropertyChangedEventHandler
        /// Description: raised whenever a property changes
        private ButtonComboBoxPropertyChangedEventHandler propertyChangeHandler;

        /// <summary>
        /// Subscribers are kept in a private multicast delegate. Delegate.Combine and
        /// Delegate.Remove add and drop handlers, and the field is null when no one is subscribed.
        /// </summary>
        [Category("ButtonComboBox Events"), Description("Raised when a property on the ButtonComboBox has changed")]
        public event ButtonComboBoxPropertyChangedEventHandler ButtonComboBoxPropertyChange
        {
            remove { propertyChangeHandler = (ButtonComboBoxPropertyChangedEventHandler)Delegate.Remove(propertyChangeHandler, value); }
            add { propertyChangeHandler = (ButtonComboBoxPropertyChangedEventHandler)Delegate.Combine(propertyChangeHandler, value); }
        }

        private TextBox textBox = new TextBox();
        // buttons array list
        private ButtonExCollection buttons = new ButtonExCollection();
        /// <summary>
        /// Mirrors the hosted buttons because the clear handler receives no items. This list is the
        /// only way it can reach the buttons that were removed.
        /// </summary>
        private List<ButtonEx> hostedButtons = new List<ButtonEx>();

        /// <summary>
        /// Hooks the collection's change events so that every insert, remove and clear of Buttons
        /// updates hosting and layout.
        /// </summary>
        public ButtonComboBox()
        {
            buttons.InsertComplete  += new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
            buttons.RemoveComplete  += new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
            buttons.ClearComplete   += new CollectionBaseExClearEventHandler (OnButtonClearComplete);
            buttons.InsertComplete  += new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
            buttons.RemoveComplete  += new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
            buttons.ClearComplete   += new CollectionBaseExClearEventHandler (OnButtonClearComplete);
        }
  
        /// <summary>
        /// Unhooks the collection events before the base class disposes. Removing with a new
        /// delegate works because delegates compare equal by target and method.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if(disposing)
            {
                buttons.InsertComplete  -= new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
                buttons.RemoveComplete  -= new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
                buttons.ClearComplete   -= new CollectionBaseExClearEventHandler (OnButtonClearComplete);
                buttons.InsertComplete  -= new CollectionBaseExChangedEventHandler(OnButtonInsertComplete);
                buttons.RemoveComplete  -= new CollectionBaseExChangedEventHandler(OnButtonRemoveComplete);
                buttons.ClearComplete   -= new CollectionBaseExClearEventHandler (OnButtonClearComplete);
            }
            base.Dispose(disposing);
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged (e);
            LayoutButtons();
        }

        /// <summary>
        /// The message is handled only after the base class has processed it. The edit control
        /// sends WM_CTLCOLOREDIT to its parent just before it paints, so every button is then
        /// invalidated and redrawn over the freshly painted edit.
        /// </summary>
        protected override void WndProc(ref Message m)
        {
            base.WndProc (ref m);

            switch(m.Msg)
            {
                // WM_CTLCOLOREDIT
                case 0x0133:
                    UpateButtons();
                    break;
            }
        }

        /// <summary>
        /// Copies the combo box's Enabled value to each button, then repaints the whole control.
        /// </summary>
        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged (e);
            UpdateButtonsEnableState();
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated (e);

            // editHook is only available after the base class creates the handle. Before that
            // there is no edit window to host the buttons.
            if(editHook != null)
            {
                LayoutButtons();
            }
        }

        protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
        {
            // Bounds changes move the edit's right edge, so the right-aligned buttons need to be
            // placed again.
            base.SetBoundsCore (x, y, width, height, specified);

            if(editHook != null)
            {
                LayoutButtons();
            }
        }

        protected virtual void OnButtonComboBoxPropertyChange(ButtonComboBoxProperty property)
        {
            // Called after each property setter changes a value. Nothing happens when there are no
            // subscribers.
            if (propertyChangeHandler != null)
                propertyChangeHandler(this, property);
        }
  
        // *********************************************************************
        //                            Properties			
        // *********************************************************************
        /// <summary>
        /// Inherited property 
        /// </summary>
        /// <remarks>The style is always DropDown</remarks>
        [
        Browsable (false),
        DefaultValue (ComboBoxStyle.DropDown),
        Description("DropDownStyle for the ButtonComboBox. Always DropDown")
        ]
        public new ComboBoxStyle DropDownStyle
        {
            get{return base.DropDownStyle;}
            set
            {
                // Any style other than DropDown is ignored, so the control always keeps an
                // editable child edit to host the buttons.
                if(value == ComboBoxStyle.DropDown)
                    base.DropDownStyle = value;
            }
        }

        /// <summary>
        /// DrawButtonsBorder property
        /// </summary>
        [
        Category("ButtonComboBox Properties"),
        Localizable (true),                                                       
        Description("Allows to enable/disable drawing of the border in the buttons"), 
        DefaultValue (true)
        ]
        public bool DrawButtonsBorder
        {
            get{return this.drawButtonsBorder;}
            set
            {
                // Assigning the same value does nothing. A real change is pushed to every button
                // before the event is raised.
                if(drawButtonsBorder != value)
                {
                  drawButtonsBorder = value;
                  SetDrawButtonBorder();
                  OnButtonComboBoxPropertyChange(ButtonComboBoxProperty.DrawButtonsBorder);
                }
            }
        }

        /// <summary>
        /// ButtonsMargin  property
        /// </summary>
        [
        Category("ButtonComboBox Properties"),
        Localizable (true),                                                       
        Description("Margin between buttons"), 
        DefaultValue (DEFAULT_BUTTON_MARGIN)
        ]
        public int ButtonsMargin
        {
            get{return this.buttonsMargin;}
            set
            {
                // Negative values and unchanged values are ignored. Only real changes re-run the
                // layout and raise the event.
                if(buttonsMargin != value && value >= 0)
                {
                  buttonsMargin = value;
                  LayoutButtons();
                  OnButtonComboBoxPropertyChange(ButtonComboBoxProperty.ButtonsMargin);
                }
            }
        }

        /// <summary>
        /// ButtonsWidth property
        /// </summary>
        [
        Category("ButtonComboBox Properties"),
        Localizable (true),                                                       
        Description("The width of the buttons hosted inside the text box control"), 
        DefaultValue (DEFAULT_BUTTON_WIDTH)
        ]
        public int ButtonsWidth
        {
            get{return this.buttonsWidth;}
            set
            {
                // Same rule as ButtonsMargin: negative or unchanged widths are ignored.
                if(buttonsWidth != value && value >= 0)
                {
                  buttonsWidth = value;
                  LayoutButtons();
                  OnButtonComboBoxPropertyChange(ButtonComboBoxProperty.ButtonsWidth);
                }
            }
        }

        /// <summary>
        /// Buttons collection property
        /// </summary>
        /// <remarks>
        /// The collection owns the ButtonEx's
        /// </remarks>
        [
        Category("ButtonComboBox Properties"),
        Localizable (true),                                           
        Description("The collection of buttons on the left side of the ButtonComboBox"),
        DesignerSerializationVisibility (DesignerSerializationVisibility.Content)
        ]
        public ButtonExCollection Buttons
        {
            get{return buttons;}
        }


        // *********************************************************************
        //                            Methods				
        // *********************************************************************
        private void SetMargins()
        {
            // Example with width 14 and margin 2: two left buttons give 2*14+2*2+2+2=36, and one
            // right button gives 14+2+2=18. The extra 2 on the left leaves space after the button
            // that starts at x=3.
            int buttonsLeftCount    = GetLeftButtonsCount();
            int buttonsRightCount   = GetRightButtonsCount();
            int leftMargin          = 
                buttonsLeftCount*buttonsWidth + buttonsLeftCount*buttonsMargin + buttonsMargin + 2;
            int rightMargin         = 
                buttonsRightCount*buttonsWidth + buttonsRightCount*buttonsMargin + buttonsMargin;
            
            if(editHook != null)
            {
                editHook.ButtonsGap = leftMargin;
            }
            // EM_SETMARGINS with both flags sets both margins at once. MAKELONG puts the left
            // margin in the low word and the right margin in the high word.
            WindowsAPI.SendMessage(editHook.Handle, WindowsAPI.EM_SETMARGINS, 
                (int)(WindowsAPI.EC_LEFTMARGIN | WindowsAPI.EC_RIGHTMARGIN), 
                WindowsAPI.MAKELONG(leftMargin, rightMargin));
        }
        /// <summary>
        /// Buttons whose alignment is neither Left nor Right are counted by neither method, so they
        /// add no margin.
        /// </summary>
        private int GetLeftButtonsCount()
        {
            int retVal = 0;

            for(int i = 0; i < buttons.Count; i++)
            {
              ButtonEx button = buttons[i];
  
              if(button.Alignment == ButtonAlignment.Left)
              {
                retVal ++;  
              }
            }

            return retVal;
        }

        private int GetRightButtonsCount()
        {
            int retVal = 0;

            for(int i = 0; i < buttons.Count; i++)
            {
              ButtonEx button = buttons[i];
  
              if(button.Alignment == ButtonAlignment.Right)
              {
                retVal ++;  
              }
            }

            return retVal;
        }
        
        private void LayoutButtons()
        {
            // Left buttons are laid out first, then right buttons. Each pass also sends the
            // margins again.
            ButtonExCollection leftButtons  = GetLeftButtons();
            ButtonExCollection rightButtons = GetRightButtons();

            LayoutButtons(leftButtons,  ButtonAlignment.Left);
            LayoutButtons(rightButtons, ButtonAlignment.Right);
        }

        private ButtonExCollection GetLeftButtons()
        {
            // Builds a new collection that holds references to the same ButtonEx objects, in their
            // original order. Index order decides each button's position from its edge.
            ButtonExCollection coll = new ButtonExCollection();
  
            for(int i = 0; i < buttons.Count; i++)
            {
              ButtonEx button = buttons[i];
  
              if(button.Alignment == ButtonAlignment.Left)
              {
                coll.Add(button);
              }
            }

            return coll;
        }

        private ButtonExCollection GetRightButtons()
        {
            ButtonExCollection coll = new ButtonExCollection();
  
            for(int i = 0; i < buttons.Count; i++)
            {
              ButtonEx button = buttons[i];
  
              if(button.Alignment == ButtonAlignment.Right)
              {
                coll.Add(button);
              }
            }

            return coll;
        }
        
        private void LayoutButtons(ButtonExCollection collection, ButtonAlignment alignment)
        {
            // Nothing can be placed until the edit window exists. The callers also rely on this
            // guard during construction and before the handle is created.
            if(editHook == null || editHook.Handle == IntPtr.Zero)
            {
                return;
            }

            // The edit window's screen rectangle is used only for its width, since buttons are
            // placed in the edit's own coordinates.
            Rectangle rect  = WindowsAPI.GetWindowRect(editHook.Handle);
            SetMargins();

            int buttonsCount = collection.Count;
            // edge is the x of the outermost right button. Example: with an edit 200 wide and
            // width 14, edge is 186, the next right button sits at 186-16=170, and left buttons
            // sit at 3, 19, 35.
            int edge         = rect.Width-buttonsWidth;

            for(int i = 0; i < buttonsCount; i++)
            {
                ButtonEx currButton = collection[i];
                IntPtr parent = WindowsAPI.GetParent(currButton.Handle);
    
                // SetParent is called only when the button is not yet a child of the edit window,
                // so layouts that repeat do not reparent it again.
                if(parent != editHook.Handle)
                {
                    WindowsAPI.SetParent(currButton.Handle, editHook.Handle);
                }

                currButton.DisallowSelectable();

                currButton.DrawFocusRectangle   = false;
                // Size and location are assigned only while AllowBoundsCore is true, and it is set
                // back to false right after. The height is 6 less than the combo box's height.
                currButton.AllowBoundsCore      = true;    
                currButton.Height               = this.Height-6;
                currButton.Width                = buttonsWidth;
                currButton.Cursor               = Cursors.Arrow;

                currButton.forceFadedImage      = true;

                if(alignment == ButtonAlignment.Left)
                {
                    currButton.Location = 
                        new Point(i*buttonsWidth + buttonsMargin*i + 3, 0);
                }
                else
                {
                    currButton.Location =
                        new Point(edge - (i*buttonsWidth + buttonsMargin*i), 0);
                }

                currButton.Visible = true;
                currButton.AllowBoundsCore = false;
            }
        }

        /// <summary>
        /// Adds the new button to hostedButtons and listens for its property changes. It also
        /// removes the button from any previous parent's Controls, then relies on layout to
        /// reparent it into the edit window with SetParent.
        /// </summary>
        private void OnButtonInsertComplete(int index, object value)
        {
            ButtonEx button = (ButtonEx)value;
            button.PropertyChange += new ButtonExPropertyChangedEventHandler(OnPropertyChange);
            hostedButtons.Add(button);

            if(button.Parent != null)
            {
                button.Parent.Controls.Remove(button);
            }

            LayoutButtons();
        }

        private void OnButtonRemoveComplete(int index, object value)
        {
            Control control = (Control)value;

            control.Visible  = false;
            // Passing a zero handle to SetParent detaches the button's window from the edit
            // control. It is hidden first so it does not show up elsewhere.
            WindowsAPI.SetParent(control.Handle, IntPtr.Zero);

            ButtonEx button = (ButtonEx)value;
            button.PropertyChange -= new ButtonExPropertyChangedEventHandler(OnPropertyChange);
            // Undoes the insert bookkeeping, then lays out again so the remaining buttons and
            // margins close the gap.
            hostedButtons.Remove(button);

            LayoutButtons();
        }
        
        private void OnButtonClearComplete()
        {
            // Works from hostedButtons because Buttons is already empty when this runs. Each
            // button is unhooked, hidden and detached, then the list is emptied.
            for(int i = 0; i < hostedButtons.Count; i++)
            {
                ButtonEx button = hostedButtons[i];
                button.PropertyChange -= new ButtonExPropertyChangedEventHandler(OnPropertyChange);
                button.Visible = false;
                WindowsAPI.SetParent(button.Handle, IntPtr.Zero);
            }  
            hostedButtons.Clear();
            
          LayoutButtons();
        }

        private void SetDrawButtonBorder()
        {
            for(int i = 0; i < buttons.Count; i++)
            {
                ButtonEx button = buttons[i];
                button.DrawBorder = drawButtonsBorder;
            }
        }

        private void OnPropertyChange(ButtonEx buttonEx, ButtonExProperty property)
        {
            // Only a change of alignment moves a button between sides. Other button property
            // changes need no layout.
            if(property == ButtonExProperty.Alignment)
            {
                LayoutButtons();
            }
        }

        private void UpateButtons()
        {
            for(int i = 0; i < buttons.Count; i++)
            { 
                buttons[i].Invalidate();
            }
        }

        private void UpdateButtonsEnableState()
        {
            for(int i = 0; i < buttons.Count; i++)
            {
                ButtonEx button = buttons[i];
                button.Enabled = this.Enabled;
            }
            
            this.Refresh();
        }
    }
}
