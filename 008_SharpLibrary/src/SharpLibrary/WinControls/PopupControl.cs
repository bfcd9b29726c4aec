namespace SharpLibrary.WinControls
{
    using SharpLibrary.General;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Security.Permissions;
    using System.Windows.Forms;

    /// <summary>
    /// Represents the base class for any control embedded inside the dropdown window
    /// </summary>
    public class PopupControl : Component, ISupportInitialize
    {
        #region Constructors

        /// <summary>
        /// Initializes an instance of the PopupControl class without a parent window
        /// </summary>
        public PopupControl()
        {
            InternalConstructor(null);
        }

        /// <summary>
        /// Initializes an instance of the PopupControl class with a parent windows
        /// </summary>
        /// <param name="parent">Control used to determine where to position the dropdown window</param>
        public PopupControl(Control parent)
        {
            InternalConstructor(parent);
        }

        private void InternalConstructor(Control parent)
        {
            // Every instance owns exactly one PopupForm for its whole life; the properties below
            // read and write it without null checks until Dispose.
            this.form = new PopupForm(this, parent);
        }
        #endregion



        #region Fields

        /// <summary>
        /// Size of the close button when not drawn with the XP theme
        /// </summary>
        private const int BUTTON_SIZE = 14;

        /// <summary>
        /// Form hosting the child control
        /// </summary>
        private PopupForm form;

        /// <summary>
        /// Visual style used to draw the resize bar
        /// </summary>
        private VisualStyle visualStyle;

        /// <summary>
        /// Flag to prevent reentrant hiding of the dropdown window
        /// </summary>
        private bool startedOnHideDropDown;

        /// <summary>
        /// Start dragging position
        /// </summary>
        Point lastPoint = System.Drawing.Point.Empty;

        /// <summary>
        /// Width of the brush used to draw the reversible frame
        /// </summary>
        int reversibleFrameWidth = 2;

        /// <summary>
        /// Flag to indicate whether to close the dropdown window automatically when 
        /// it losses focus
        /// </summary>
        bool closeOnLostFocus = true;

        /// <summary>
        /// Color for the border of the dropdown window
        /// </summary>
        Color dropDownBorderColor = System.Drawing.Color.Empty;

        /// <summary>
        /// Color of the resize bar at the bottom of the dropdown window
        /// </summary>
        Color resizeBarColor = System.Drawing.Color.Empty;


        /// <summary>
        ///  Color of the border of the resize bar at the bottom of the dropdown window
        /// </summary>
        Color resizeBarBorderColor = System.Drawing.Color.Empty;

        /// <summary>
        /// Color to draw the resize grip
        /// </summary>
        Color resizeGripColor = System.Drawing.Color.Empty;

        /// <summary>
        /// Flag to indicate whether to show the resize grip
        /// </summary>
        bool showResizeGrip = true;

        /// <summary>
        /// Flag to indicate whether to show the resize bar 
        /// at the bottom of the dropdown window
        /// </summary>
        bool showResizeBar = true;

        /// <summary>
        /// Dropdown window width
        /// </summary>
        int dropDownWidth = 100;

        /// <summary>
        /// Dropdown window height
        /// </summary>
        int dropDownHeight = 100;


        #endregion

        #region Events

        /// <summary>
        /// Occurs just before the dropdown portion of the PopupControl drops
        /// </summary>
        [Category("PopupControl Events")]
        [Description("Raised just before the dropdown portion of the PopupControl drops")]
        public event EventHandler ShowDropDown;

        /// <summary>
        /// Occurs when the value of a property changes
        /// </summary>
        [Category("PopupControl Events")]
        [Description("Raised when PopupControlProperty changes")]
        public event PopupControlPropertyChangeEventHandler PropertyChange;


        /// <summary>
        /// Occurs just before the dropdown portion of the PopupControl gets hidden
        /// </summary>
        [Category("PopupControl Events")]
        [Description("Raised before the dropdown portion of the PopupControl gets hidden")]
        public event PopupControlHideDropDownEventHandler HideDropDown;

        /// <summary>
        /// Occurs right after the dropdown portion of the PopupControl has been hidden
        /// </summary>
        [Category("PopupControl Events")]
        [Description("Raised after the dropdown portion of the PopupControl gets hidden")]
        public event EventHandler AfterHideDropDown;

        #endregion


        #region Methods

        /// <summary>
        /// Cleans up all references
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // The form is created in the constructor and owned here, so it is disposed with
                // the component and the reference is cleared.
                this.form.Dispose();
                this.form = null;
            }

            base.Dispose(disposing);
        }


        /// <summary>
        /// Raises the ShowDropDown event
        /// </summary>
        protected virtual void OnShowDropDown()
        {
            if (ShowDropDown != null)
                ShowDropDown(this, EventArgs.Empty);
        }

        /// <summary>
        /// Raises the HideDropDown event
        /// </summary>
        protected virtual void OnHideDropDown(PopupEventArgs e)
        {
            // The flag makes a nested call a no-op while an earlier call is still running, so a
            // HideDropDown handler or the form hiding cannot start a second hide. The flag is
            // reset only after AfterHideDropDown returns, so an exception from a handler leaves it
            // set and later calls return straight away.
            if (startedOnHideDropDown)
                return;

            startedOnHideDropDown = true;

            if (HideDropDown != null)
                HideDropDown(e);

            // Handlers may set Cancel to keep the window open; in that case neither the form nor
            // AfterHideDropDown is touched.
            if (!e.Cancel)
            {
                DoHideDropDown();

                if (AfterHideDropDown != null)
                    AfterHideDropDown(this, EventArgs.Empty);
            }

            // Reset on every path that gets past the guard, including a cancelled hide, so the
            // next request is handled normally.
            startedOnHideDropDown = false;
        }

        /// <summary>
        /// Raises the PropertyChange event
        /// </summary>
        protected virtual void OnPropertyChanged(PopupControlProperty property)
        {
            if (PropertyChange != null)
                PropertyChange(this, property);

            // Every property change repaints the form so the new colours and sizes show at once.
            if (form != null)
                form.Invalidate();
        }
        #endregion

        #region Properties


        /// <summary>
        /// Gets the underlying form that hosts the PopupControl
        /// </summary>
        [Category("PopupControl Properties")]
        [Description("The DropDown form where the child control of the PopupControl is hosted")]
        [Localizable(true)]
        public PopupForm PopupForm
        {
            get
            {
                return this.form;
            }
        }



        /// <summary>
        /// Flag to indicates whether to close the dropdown window automatically when 
        /// it losses focus
        /// </summary>

        #region CloseOnLostFocus
        [Category("PopupControl Properties")]
        [DefaultValue(true), Localizable(true)]
        [Description("Flag to indicate whether the dropdown window should be automatically closed when it looses focus")]
        public bool CloseOnLostFocus
        {
            get
            {
                return this.closeOnLostFocus;
            }
            set
            {
                if (this.closeOnLostFocus != value)
                {
                    this.closeOnLostFocus = value;
                    OnPropertyChanged(PopupControlProperty.CloseOnLostFocus);
                }
            }
        } 
        #endregion


        /// <summary>
        /// Retrieves the custom close button
        /// </summary>

        #region CloseButton


        [Category("PopupControl Properties"),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        Description("Provides access to the ButtonEx control used internally"),
        Browsable(false), Localizable(true)]
        public ButtonEx CloseButton
        {
            get
            {
                return this.form.closeButton;
            }
        }

        #endregion




        /// <summary>
        /// Gets or sets the dropdown window width
        /// </summary>

        #region DropDownWidth

        [Category("PopupControl Properties")]
        [Description("Width of the dropdown window")]
        [Localizable(true)]
        [DefaultValue(100)]
        public int DropDownWidth
        {
            get
            {
                return dropDownWidth;
            }
            set
            {
                if (dropDownWidth != value)
                {
                    dropDownWidth = value;
                    OnPropertyChanged(PopupControlProperty.DropDownWidth);
                }
            }
        }
        #endregion

        /// <summary>
        /// Gets or sets the dropdown window height
        /// </summary>
        #region DropDownHeight

        [Category("PopupControl Properties")]
        [Description("Height of the dropdown window")]
        [Localizable(true)]
        [DefaultValue(100)]
        public int DropDownHeight
        {
            get
            {
                return dropDownHeight;
            }
            set
            {
                if (dropDownHeight != value)
                {
                    dropDownHeight = value;
                    OnPropertyChanged(PopupControlProperty.DropDownHeight);
                }
            }
        }
        #endregion



        /// <summary>
        /// Gets or sets the way the dropdown window gets closed
        /// </summary>

        #region DropDownCloseMode

        private DropDownCloseMode dropDownCloseMode;

        [Category("PopupControl Properties")]
        [Description("Defines the different ways the dropdown window of an PopupControl can be closed")]
        [Localizable(true), DefaultValue(DropDownCloseMode.None)]
        public DropDownCloseMode DropDownCloseMode
        {
            get
            {
                return dropDownCloseMode;
            }
            set
            {
                if (dropDownCloseMode != value)
                {
                    dropDownCloseMode = value;
                    OnPropertyChanged(PopupControlProperty.DropDownCloseMode);
                }
            }
        }
        #endregion



        /// <summary>
        /// Gets or sets the color used to paint the resize grip
        /// </summary>

        #region ResizeGripColor

        [Category("PopupControl Properties")]
        [Localizable(true)]
        [Description("Color used to paint the ResizeGrip")]
        public Color ResizeGripColor
        {
            get
            {
                // Color.Empty means unset and is replaced by a default when read. ShouldSerialize
                // and Reset below rely on that sentinel, so only an explicit colour is written out
                // by the designer.
                if (resizeGripColor == System.Drawing.Color.Empty)
                    return System.Drawing.SystemColors.Control;

                return resizeGripColor;

            }
            set
            {
                if (resizeGripColor != value)
                {
                    resizeGripColor = value;
                    OnPropertyChanged(PopupControlProperty.ResizeGripColor);
                }
            }
        }

        // Support functions for the ResizeGripColor property. 
        private bool ShouldSerializeResizeGripColor()
        {
            return resizeGripColor != System.Drawing.Color.Empty;
        }

        private void ResetResizeGripColor()
        {
            ResizeGripColor = System.Drawing.Color.Empty;
        }


        #endregion






        /// <summary>
        /// Gets or sets the visual style of the popup control
        /// </summary>

        #region VisualStyle
        [Category("PopupControl Properties")]
        [DefaultValue(VisualStyle.Standard), Localizable(true)]
        [Description("The VisualStyle used to draw the resize bar")]
        public VisualStyle VisualStyle
        {
            get
            {
                return visualStyle;
            }
            set
            {
                if (visualStyle != value)
                {
                    this.visualStyle = value;

                    // The close button follows the style; the XP theme uses a 16 pixel button and
                    // the other styles use BUTTON_SIZE.
                    form.closeButton.VisualStyle = value;

                    if (visualStyle == VisualStyle.XPTheme)
                    {

                        form.closeButton.Size = new System.Drawing.Size(16, 16);
                    }
                    else
                    {

                        form.closeButton.Size = new System.Drawing.Size(BUTTON_SIZE, BUTTON_SIZE);
                    }

                    OnPropertyChanged(PopupControlProperty.VisualStyle);
                }
            }
        }

        #endregion





        /// <summary>
        /// Gets or sets whether to show the resize grip
        /// </summary>

        #region ShowResizeGrip
        [Category("PopupControl Properties")]
        [Localizable(true)]
        [Description("Flag to indicate whether the resize grip should be displayed")]
        [DefaultValue(true)]
        public bool ShowResizeGrip
        {
            get
            {
                return showResizeGrip;
            }
            set
            {
                if (showResizeGrip != value)
                {
                    showResizeGrip = value;
                    OnPropertyChanged(PopupControlProperty.ShowResizeGrip);
                }
            }
        }

        #endregion




        /// <summary>
        /// Gets or sets color for the border of the resize bar 
        /// at the bottom of the dropdown window
        /// </summary>

        #region ResizeBarBorderColor

        [Category("PopupControl Properties")]
        [Localizable(true)]
        [Description("Color for the border of the resize bar at the bottom of the DropDown Window when visible")]
        public Color ResizeBarBorderColor
        {
            get
            {
                if (resizeBarBorderColor == System.Drawing.Color.Empty)
                    return System.Drawing.Color.Black;

                return resizeBarBorderColor;
            }
            set
            {
                if (resizeBarBorderColor != value)
                {
                    resizeBarBorderColor = value;
                    OnPropertyChanged(PopupControlProperty.ResizeBarBorderColor);
                }
            }
        }

        // Support functions for the ResizeBarBorderColor property. 
        private bool ShouldSerializeResizeBarBorderColor()
        {
            return resizeBarBorderColor != System.Drawing.Color.Empty;
        }

        private void ResetResizeBarBorderColor()
        {
            ResizeBarBorderColor = System.Drawing.Color.Empty;
        }


        #endregion




        /// <summary>
        /// Gets or sets the color of the resize bar 
        /// at the bottom of the dropdown window
        /// </summary>

        #region ResizeBarColor

        [Category("PopupControl Properties")]
        [Localizable(true)]
        [Description("Color for the resize bar at the bottom of the DropDown Window when visible")]
        public Color ResizeBarColor
        {
            get
            {
                if (resizeBarColor == System.Drawing.Color.Empty)
                {
                    // With no colour set, the default depends on VisualStyle, so a style change
                    // also changes the colour returned here.
                    if (this.visualStyle == VisualStyle.Office2003)
                        return ColorUtil.Office2003MenuBarColor;
                    else
                        return ColorUtil.VSNetControlColor;
                }

                return resizeBarColor;
            }
            set
            {
                if (resizeBarColor != value)
                {
                    resizeBarColor = value;
                    OnPropertyChanged(PopupControlProperty.ResizeBarColor);
                }
            }
        }

        // Support functions for the ResizeBarColor property. 
        private bool ShouldSerializeResizeBarColor()
        {
            return resizeBarColor != System.Drawing.Color.Empty;
        }

        private void ResetResizeBarColor()
        {
            ResizeBarColor = System.Drawing.Color.Empty;
        }


        #endregion




        /// <summary>
        /// Gets or sets whether to show or not the resize bar 
        /// at the bottom of the dropdown window
        /// </summary>

        #region ShowResizeBar

        [Category("PopupControl Properties")]
        [Description("Whether to show or not to show the resize bar at the bottom of the dropdown window")]
        [DefaultValue(true)]
        [Localizable(true)]
        public bool ShowResizeBar
        {
            get
            {
                return showResizeBar;
            }
            set
            {
                if (showResizeBar != value)
                {
                    showResizeBar = value;
                    // The close button sits on the resize bar, so it is shown or hidden together
                    // with it.
                    form.closeButton.Visible = value;
                    OnPropertyChanged(PopupControlProperty.ShowResizeBar);
                }
            }
        }
        #endregion





        /// <summary>
        /// Gets or sets the color of the border of the dropdown window
        /// </summary>

        #region DropDownBorderColor

        [Category("PopupControl Properties")]
        [Localizable(true)]
        [Description("Color for the border of the PopupControl")]
        public Color DropDownBorderColor
        {
            get
            {
                if (dropDownBorderColor == System.Drawing.Color.Empty)
                    return System.Drawing.Color.Black;

                return dropDownBorderColor;
            }
            set
            {
                if (dropDownBorderColor != value)
                {
                    dropDownBorderColor = value;
                    OnPropertyChanged(PopupControlProperty.DropDownBorderColor);
                }
            }
        }

        // Support functions for the DropDownBorderColor property. 
        private bool ShouldSerializeDropDownBorderColor()
        {
            return dropDownBorderColor != System.Drawing.Color.Empty;
        }

        private void ResetDropDownBorderColor()
        {
            DropDownBorderColor = System.Drawing.Color.Empty;
        }
        #endregion



        /// <summary>
        /// Gets or sets the mode by which the PopupControl dropdown window is resized
        /// </summary>

        #region DropDownResizeMode
        DropDownResizeMode dropDownResizeMode;

        [Category("PopupControl Properties")]
        [Description("Indicates the way the drop PopupControl is resized")]
        [DefaultValue(DropDownResizeMode.Standard), Localizable(true)]
        public DropDownResizeMode DropDownResizeMode
        {
            get
            {
                return dropDownResizeMode;
            }
            set
            {
                if (dropDownResizeMode != value)
                {
                    dropDownResizeMode = value;
                    OnPropertyChanged(PopupControlProperty.DropDownResizeMode);
                }
            }
        }
        #endregion




        /// <summary>
        /// Gets or sets the width of the brush to draw the reversible frame
        /// </summary>

        #region ReversibleFrameWidth

        [Category("PopupControl Properties")]
        [Localizable(true)]
        [Description("Width of the brush used to draw the reversible frame")]
        [DefaultValue(2)]
        public int ReversibleFrameWidth
        {
            get
            {
                return reversibleFrameWidth;
            }
            set
            {
                // Values below 1 are ignored without any exception, so the frame is always at
                // least one pixel wide.
                if (reversibleFrameWidth != value && value >= 1)
                {
                    reversibleFrameWidth = value;
                    OnPropertyChanged(PopupControlProperty.ReversibleFrameWidth);
                }
            }
        }
        #endregion





        /// <summary>
        /// Gets or sets the child control contained by the Popup control
        /// </summary>

        #region Child
        private Control child;

        [Category("PopupControl Properties")]
        [Description("The child control contained by the Popup control")]
        [Localizable(true)]
        [DefaultValue(null)]
        public Control ChildControl
        {
            get
            {
                return child;
            }
            set
            {
                // Null detaches the current child; any other control is attached. Setting a new
                // child first detaches the previous one from the form and its handlers.
                if (value != null)
                {
                    if (this.child != null && this.child != value)
                        ChildControl = null;

                    child = value;

                    // Docking is cleared so the child keeps the explicit size that becomes the
                    // dropdown size below.
                    child.Dock = DockStyle.None;

                    if (child is System.Windows.Forms.Form)
                    {
                        System.Windows.Forms.Form frm = child as System.Windows.Forms.Form;
                        // A Form must stop being top level before it can be added to another
                        // control's Controls collection.
                        frm.TopLevel = false;
                    }

                    // At design time the designer owns the control tree, so the child is not moved
                    // onto the popup form.
                    if (!DesignMode && !form.Controls.Contains(child))
                    {
                        child.Visible = false;
                        form.Controls.Add(child);
                    }

                    child.Click -= new EventHandler(form.OnChildClick);
                    child.DoubleClick -= new EventHandler(form.OnChildDoubleClick);
                    child.KeyUp -= new KeyEventHandler(form.OnChildKeyUp);
                    child.MouseUp -= new MouseEventHandler(form.OnChildMouseUp);

                    child.Click += new EventHandler(form.OnChildClick);
                    child.DoubleClick += new EventHandler(form.OnChildDoubleClick);
                    child.KeyUp += new KeyEventHandler(form.OnChildKeyUp);
                    child.MouseUp += new MouseEventHandler(form.OnChildMouseUp);

                    // The dropdown takes the child's current size. The backing fields are written
                    // directly, so no PropertyChange event is raised for width or height.
                    dropDownWidth = value.Width;
                    dropDownHeight = value.Height;

                }
                else
                {
                    if (this.child != null)
                    {
                        form.Controls.Remove(this.child);

                        this.child.Click -= new EventHandler(form.OnChildClick);
                        this.child.DoubleClick -= new EventHandler(form.OnChildDoubleClick);
                        this.child.KeyUp -= new KeyEventHandler(form.OnChildKeyUp);
                        this.child.MouseUp -= new MouseEventHandler(form.OnChildMouseUp);

                        // Reached only when a child exists; here value is null, so this clears the
                        // reference.
                        this.child = value;
                    }

                }
            }
        }
        #endregion
        #region Parent
        [Category("PopupControl Properties")]
        [Localizable(true)]
        [Description("The parent control the PopupControl uses to position itself on the screen")]
        [DefaultValue(null)]
        public Control ParentControl
        {
            get
            {
                return this.form.parentControl;
            }
            set
            {
                if (this.form.parentControl != value)
                {
                    this.form.parentControl = value;
                    OnPropertyChanged(PopupControlProperty.ParentControl);
                }
            }
        }
        #endregion
        #endregion



        /// <summary>
        /// Displays the popup control relative to the ParentControl's location.
        /// </summary>
        public bool ShowPopup(Point pt)
        {
            // Placement needs a parent; without one nothing is shown and false is returned.
            if (form.parentControl == null)
                return false;
            else
            {
                DoShowDropDown(pt);
                return true;
            }
        }

        public void HidePopup()
        {
            // Goes through the event path, so a HideDropDown handler may cancel this request as
            // well.
            FireHideDropDown(System.Drawing.Point.Empty);
        }

        #region internal methods

        /// <summary>
        /// Hides the drop down form
        /// </summary>
        private void DoHideDropDown()
        {
            //Hide the form
            form.Hide();

            //Focus to the parent
            if (ParentControl != null)
            {
                // Handing focus back to the parent keeps keyboard input in the owner window after
                // the dropdown closes.
                ParentControl.Focus();
            }
        }


        /// <summary>
        /// Fires the HideDropDown event
        /// </summary>
        internal void FireHideDropDown(Point pt)
        {
            OnHideDropDown(new PopupEventArgs(pt));
        }


        /// <summary>
        /// Shows the dropdown form
        /// </summary>
        internal void DoShowDropDown(Point pt)
        {
            if (ChildControl != null && !DesignMode && !form.Controls.Contains(ChildControl))
            {
                form.Controls.Add(ChildControl);
            }

            OnShowDropDown();

            // Two extra pixels on each axis leave room for a one-pixel border on each side. With
            // the default 100 by 100 and the resize bar shown, the form is 102 by 123.
            form.Width = dropDownWidth + 2;
            // The resize bar, when shown, takes 21 pixels below the child; without it the height
            // is only the child height plus the border.
            int offset = 21;
            if (!showResizeBar)
                offset = 0;
            form.Height = dropDownHeight + offset + 2;

            // The point is given in the parent's client coordinates and must be made
            // screen-relative before DesktopBounds is set.
            if (form.parentControl != null)
                pt = form.parentControl.PointToScreen(pt);

            //Safe positioning.
            pt = DrawUtil.GetSafeDisplayPoint(form.parentControl, form.Size, pt);

            // The bounds are set before Show so the window first appears at its final place and
            // size.
            form.DesktopBounds = new Rectangle(pt.X, pt.Y, form.Width, form.Height);

            // A child added through ChildControl is kept hidden until the first drop, so it is
            // made visible here.
            if (ChildControl != null && !ChildControl.Visible)
                ChildControl.Visible = true;

            form.Show();


            // Focus goes to the child after Show, because a control on a hidden form cannot take
            // focus.
            if (ChildControl != null)
                ChildControl.Focus();
        }


        #endregion

        #region ISupportInitialize Members

        public void BeginInit()
        {
        }

        public void EndInit()
        {
            // Runs after designer-generated code has set every property, so the child is added
            // once ChildControl is known, and only outside design mode.
            if (!form.IsDesignMode() && ChildControl != null && !form.Controls.Contains(ChildControl))
            {
                form.Controls.Add(ChildControl);
            }
        }

        #endregion
    }
}
