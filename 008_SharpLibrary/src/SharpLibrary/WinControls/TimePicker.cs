/*
 * Hosts a Clock and a SimpleTimePicker as child controls, stacked vertically and centered
 * horizontally, and keeps both showing one DateTime. The outer size is always computed from the
 * children's sizes plus five margins in GetTimePickerDimensions. AdjustSize and PositionChildren
 * apply that size and layout whenever a margin, the control's own size or a child's size changes.
 * A change made in either child is sent through OnClockTimeChanged or
 * OnSimpleTimePickerTimeChanged to the other child and to Value, which raises ValueChange.
 * Reentrancy flags stop those handlers from running again inside their own updates.
 */
namespace SharpLibrary.WinControls
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using System.ComponentModel;
    using System.Drawing.Design;
    using System.ComponentModel.Design;
    using System.Drawing.Drawing2D;
    using System.Threading;

    using SharpLibrary.General;
    using SharpLibrary.GraphicsEx;
    using SharpLibrary.Designers;

    /// <summary>
    /// DefaultEvent names the ValueChange event declared below, so double-clicking the control in
    /// the designer wires that event.
    /// </summary>
    [DefaultEvent("ValueChange"), ToolboxItem(true), Designer(typeof(TimePickerDesigner))]
    public class TimePicker : ControlEx
    {
	#region Constants

		/// <summary>
		/// Each margin starts at 8, which must match the DefaultValue(8) on its property, or the
		/// designer will serialize or reset the wrong values.
		/// </summary>
		private int leftMargin = 8;
	    private int rightMargin = 8;
	    private int topMargin = 8;
	    private int clockToSimpleTimePickerMargin = 8;
	    private int bottomMargin = 8;

		private TimePickerPropertyChangedEventHandler propertyChanged;
		private EventHandler valueChanged;

		/// <summary>
		/// Starts at construction time; userSetTime tracks whether Value has since been assigned.
		/// </summary>
		private DateTime _value = DateTime.Now;
		private	Clock clock = new Clock();
		private	SimpleTimePicker simpleTimePicker = new SimpleTimePicker();
		/// <summary>
		/// Cleared the first time the control becomes visible, so the size-to-fit in
		/// OnVisibleChanged runs only once.
		/// </summary>
		private bool firstTime = true;

	    private Bitmap defaultClockBackground;
	    /// <summary>
	    /// Reentrancy guards for the two child ValueChange handlers; each is true only while its
	    /// handler is pushing a time to the other child and to Value.
	    /// </summary>
	    private bool changingSimpleTimePickerTime;
	    private bool changingClockTime;
	    /// <summary>
	    /// Set by any real change through the Value setter; ShouldSerializeValue reads it so the
	    /// designer writes Value only when it was changed.
	    /// </summary>
	    private bool userSetTime;

		#endregion

		#region Constructor

		public TimePicker()
		{
		    defaultClockBackground = ResourceUtil.LoadBitmapResource(Type.GetType("SharpLibrary.WinControls.TimePicker"), "SharpLibrary.Resources.Controls", "ClockBackground");

			// UserPaint and AllPaintingInWmPaint route all drawing through OnPaint and
			// OnPaintBackground; OptimizedDoubleBuffer reduces flicker;
			// SupportsTransparentBackColor lets BackColor be Color.Transparent, which
			// OnPaintBackground handles.
			SetStyle(ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor |
				ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);

		    // Subscribed before the clock is configured, so any size change caused by the settings
		    // below resizes and re-lays out this control.
		    clock.SizeChanged += OnChildrenSizeChanged;
		    simpleTimePicker.SizeChanged += OnChildrenSizeChanged;

			clock.BackgroundImage = defaultClockBackground;
		    clock.TabStop = false;
		    clock.DrawTicks = false;
		    clock.AllowMouseHandDragging = true;
		    clock.ClockHandsShape = ClockHandsShape.StraightLine;
		    clock.DrawHandsBorder = false;
		    clock.HourHandWidth = 4;
		    clock.MinuteHandWidth = 4;
		    // Alpha 150 out of 255 makes both hands partly see-through over the background image.
		    clock.HourHandColor = Color.FromArgb(150, SystemColors.ControlText);
		    clock.MinuteHandColor = Color.FromArgb(150, SystemColors.ControlText);
			clock.BackColor = SystemColors.InactiveCaptionText;

			Controls.Add(clock);
			Controls.Add(simpleTimePicker);

			// Both children get the initial value before the ValueChange handlers are attached
			// below, so this first sync cannot reach OnClockTimeChanged or
			// OnSimpleTimePickerTimeChanged.
			clock.Value = _value;
			simpleTimePicker.Value = _value;

			clock.ValueChange += OnClockTimeChanged;
		    simpleTimePicker.ValueChange += OnSimpleTimePickerTimeChanged;
		}

		#endregion

	    #region Overrides
		#region Events
		#region OnSystemColorsChanged

	    /// <summary>
	    /// Re-applies the default semi-transparent hand colors only to hands whose color is
	    /// Color.Empty; the clock's BackColor is reset only in the same branch as the minute hand
	    /// color.
	    /// </summary>
	    protected override void OnSystemColorsChanged(EventArgs e)
		{
			base.OnSystemColorsChanged(e);

			if (clock.HourHandColor == Color.Empty)
		    {
		        clock.HourHandColor = Color.FromArgb(150, SystemColors.ControlText);
		    }

            if (clock.MinuteHandColor == Color.Empty)
		    {
		        clock.MinuteHandColor = Color.FromArgb(150, SystemColors.ControlText);
				clock.BackColor = SystemColors.InactiveCaptionText;
		    }
		}

	    #endregion
        #region OnVisibleChanged

		protected override void OnVisibleChanged(EventArgs e)
		{
            base.OnVisibleChanged(e);

		    // Child sizes may have changed after construction, so the first time the control is
		    // shown it is resized to fit them and the children are positioned.
		    if (Visible && firstTime)
		    {
		        firstTime = false;

		        Size size = GetTimePickerDimensions();
		        Bounds = new Rectangle(Bounds.Left, Bounds.Top, size.Width, size.Height);

                PositionChildren();
            }
		}

	    #endregion
        #region OnSizeChanged

	    /// <summary>
	    /// AdjustSize replaces any size set from outside with the computed one. Its own Bounds
	    /// assignment re-enters here, but the nested call finds the size already matching and
	    /// stops.
	    /// </summary>
	    protected override void OnSizeChanged(EventArgs e)
		{
			base.OnSizeChanged(e);

			AdjustSize();
			PositionChildren();
		}

		#endregion
        #region OnPaint

		protected override void OnPaint(PaintEventArgs pe)
		{
			base.OnPaint(pe);

			// Skips drawing when the control has no area.
			if (Width <= 0 || Height <= 0)
			{
				return;
			}

			Graphics g = pe.Graphics;

            DrawTimePicker(g);
		}
        #endregion
        #region OnPaintBackground

        protected override void OnPaintBackground(PaintEventArgs pevent)
		{
			Color color = BackColor;

			// A transparent BackColor is painted as the parent's BackColor; with no parent, the
			// Clear uses Color.Transparent itself.
			if (Equals(color, Color.Transparent))
			{
				if (Parent != null)
				{
					color = Parent.BackColor;
				}
                pevent.Graphics.Clear(color);
            }
			else
			{
                pevent.Graphics.Clear(color);
            }

            base.OnPaintBackground(pevent);
		}

	    #endregion
		#endregion
		#endregion

	    #region Event Invocators

	    protected virtual void OnValueChanged()
	    {
	        if (valueChanged != null)
	        {
	            valueChanged(this, EventArgs.Empty);
	        }
	    }

	    /// <summary>
	    /// Invalidate runs after the handlers so the control is repainted even when nobody is
	    /// subscribed.
	    /// </summary>
	    protected virtual void OnPropertyChanged(TimePickerProperty property)
	    {
		    if (propertyChanged != null)
		    {
		        propertyChanged(this, property);
		    }

		    Invalidate();
	    }

	    #endregion

		#region Properties
		#region Public

        #region Event handlers

		[Category("TimePicker Events"), Description("Raised when a property on the TimePicker control has changed")]
        public event TimePickerPropertyChangedEventHandler PropertyChange
        {
            // Lock-free add: combines the handler into a snapshot and publishes it only if the
            // field still holds that snapshot; otherwise another thread changed it, and the loop
            // retries with the newer value.
            add
            {
                TimePickerPropertyChangedEventHandler originalValue;
                TimePickerPropertyChangedEventHandler tempValue = propertyChanged;
                do
                {
                    originalValue = tempValue;
                    TimePickerPropertyChangedEventHandler newValue = (TimePickerPropertyChangedEventHandler)Delegate.Combine(originalValue, value);
                    tempValue = Interlocked.CompareExchange(ref propertyChanged, newValue, originalValue);
                }
                while (tempValue != originalValue);
            }
            // Same compare-and-swap retry as add, using Delegate.Remove.
            remove
            {
                TimePickerPropertyChangedEventHandler originalValue;
                TimePickerPropertyChangedEventHandler tempValue = propertyChanged;
                do
                {
                    originalValue = tempValue;
                    TimePickerPropertyChangedEventHandler newValue = (TimePickerPropertyChangedEventHandler)Delegate.Remove(originalValue, value);
                    tempValue = Interlocked.CompareExchange(ref propertyChanged, newValue, originalValue);
                }
                while (tempValue != originalValue);
            }
        }

	    #endregion
            #region Value, Controls

        [Category("TimePicker Events"), Description("Raised when the value property of the TimePicker control changes")]
        public event EventHandler ValueChange
        {
            add
            {
                EventHandler originalValue;
                EventHandler tempValue = valueChanged;
                do
                {
                    originalValue = tempValue;
                    EventHandler newValue = (EventHandler)Delegate.Combine(originalValue, value);
                    tempValue = Interlocked.CompareExchange(ref valueChanged, newValue, originalValue);
                }
                while (tempValue != originalValue);
            }
            remove
            {
                EventHandler originalValue;
                EventHandler tempValue = valueChanged;
                do
                {
                    originalValue = tempValue;
                    EventHandler newValue = (EventHandler)Delegate.Remove(originalValue, value);
                    tempValue = Interlocked.CompareExchange(ref valueChanged, newValue, originalValue);
                }
                while (tempValue != originalValue);
            }
        }

        [Category("TimePicker Properties"), Description("The DateTime value held by the TimePicker control"), Localizable(true)]
        public DateTime Value
		{
			get { return _value; }
			set
			{
				// Equals on two DateTime values compares their ticks, so setting the same instant
				// again changes nothing and raises no event.
				if (!Equals(_value, value))
				{
                    userSetTime = true;

					_value = value;
					clock.Value = _value;
					simpleTimePicker.Value = _value;

                    OnValueChanged();
				}
			}
		}

        /// <summary>
        /// Follows the WinForms ShouldSerialize/Reset naming pattern, which the designer finds by
        /// reflection for the Value property.
        /// </summary>
        private bool ShouldSerializeValue()
        {
            return userSetTime;
        }

        private void ResetValue()
        {
            // The setter sets userSetTime to true, so the flag must be cleared after the
            // assignment, not before.
            Value = DateTime.Now;
            userSetTime = false;
        }

        /// <summary>
        /// Hidden from the property grid and from serialization so the designer does not write the
        /// two children as separate controls; their settings are written through the Clock and
        /// SimpleTimePicker properties instead.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public new ControlCollection Controls { get { return base.Controls; } }

        #endregion
            #region Margins

        [Description("Margin between the left edge of the control and the left edge of its widest child"), DefaultValue(8), Category("TimePicker Properties"), Localizable(true)]
        public int LeftMargin
        {
            get { return leftMargin; }
            set
            {
                // Negative values and the current value are ignored without an error. The same
                // rule applies to every margin setter below.
                if (leftMargin != value && value >= 0)
                {
                    leftMargin = value;
                    AdjustSize();
                    OnPropertyChanged(TimePickerProperty.LeftMargin);
                }
            }
        }

        [Description("Margin between the right edge of the control and the right edge of its widest child"), DefaultValue(8), Category("TimePicker Properties"), Localizable(true)]
        public int RightMargin
        {
            get { return rightMargin; }
            set
            {
                if (rightMargin != value && value >= 0)
                {
                    rightMargin = value;
                    AdjustSize();
                    OnPropertyChanged(TimePickerProperty.RightMargin);
                }
            }
        }

        [Description("Margin between the top edge of the control and the top edge of its child Clock control"), DefaultValue(8), Category("TimePicker Properties"), Localizable(true)]
        public int TopMargin
        {
            get { return topMargin; }
            set
            {
                if (topMargin != value && value >= 0)
                {
                    topMargin = value;
                    AdjustSize();
                    OnPropertyChanged(TimePickerProperty.TopMargin);
                }
            }
        }

        [Description("Margin between the Clock and SimpleTimePicker controls"), DefaultValue(8), Category("TimePicker Properties"), Localizable(true)]
        public int ClockToSimpleTimePickerMargin
        {
            get { return clockToSimpleTimePickerMargin; }
            set
            {
                if (clockToSimpleTimePickerMargin != value && value >= 0)
                {
                    clockToSimpleTimePickerMargin = value;
                    AdjustSize();
                    OnPropertyChanged(TimePickerProperty.ClockToSimpleTimePickerMargin);
                }
            }
        }

        [Description("Margin between the bottom edge of the control and the bottom edge of its child SimpleTimePicker control"), DefaultValue(8), Category("TimePicker Properties"), Localizable(true)]
        public int BottomMargin
        {
            get { return bottomMargin; }
            set
            {
                if (bottomMargin != value && value >= 0)
                {
                    bottomMargin = value;
                    AdjustSize();
                    OnPropertyChanged(TimePickerProperty.BottomMargin);
                }
            }
        }

        #endregion
            #region Child Controls

        /// <summary>
        /// Content serialization makes the designer write the child's own properties as part of
        /// this control.
        /// </summary>
        [Description("Clock control used by the TimePicker as part of its UI"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Category("TimePicker Properties"), Localizable(true)]
        public Clock Clock
        {
            get { return clock; }
        }

        [Description("SimpleTimePicker control used by the TimePicker as part of its UI"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), Category("TimePicker Properties"), Localizable(true)]
        public SimpleTimePicker SimpleTimePicker
        {
            get { return simpleTimePicker; }
        }

	    #endregion
            #region Overrides

        /// <summary>
        /// Computed from the current child sizes, so the default follows the children rather than a
        /// fixed size.
        /// </summary>
        protected override Size DefaultSize
	    {
	        get { return GetTimePickerDimensions(); }
        }

	    #endregion
		#endregion
        #endregion

        #region Methods

        /// <summary>
        /// Painting only re-lays out the children, which draw themselves.
        /// </summary>
        private void DrawTimePicker(Graphics g)
        {
            PositionChildren();
        }

	    /// <summary>
	    /// Example: clock 100x100, picker 80x24, all margins 8 gives width 8+100+8=116 and height
	    /// 8+100+8+24+8=148.
	    /// </summary>
	    private Size GetTimePickerDimensions()
	    {
            int maxChildWidth = Math.Max(clock.Width, simpleTimePicker.Width);
            int width = leftMargin + maxChildWidth + rightMargin;
            int height = topMargin + clock.Height + clockToSimpleTimePickerMargin + simpleTimePicker.Height + bottomMargin;

            return new Size(width, height);
	    }

        private void AdjustSize()
		{
		    Size size = GetTimePickerDimensions();

			// Bounds is set only when the size differs, which ends the re-entry from
			// OnSizeChanged.
			if (size.Width != Width || size.Height != Height)
			{
				Bounds = new Rectangle(Bounds.Left, Bounds.Top, size.Width, size.Height);

                // In the designer the new size is also passed to DesignUtil.SetProperty under the
                // name "Size".
                if (DesignMode)
				{
					DesignUtil.SetProperty(this, "Size", new Size(Bounds.Width, Bounds.Height));
				}
			}
		}

        private void PositionChildren()
        {
            int y = topMargin;
            int x = leftMargin;
            // The narrower child is centered in the wider one's column. With the example sizes,
            // the clock goes to x=8+(100-100)/2=8 and the picker to x=8+(100-80)/2=18; an odd
            // difference rounds down.
            int maxChildWidth = Math.Max(clock.Width, simpleTimePicker.Width);

            clock.Bounds = new Rectangle(x + ((maxChildWidth - Clock.Width) / 2), y, clock.Width, clock.Height);

            // The picker sits below the clock and the gap margin: 8+100+8=116 in the example.
            y = topMargin + clock.Height + clockToSimpleTimePickerMargin;

            simpleTimePicker.Bounds = new Rectangle(x + ((maxChildWidth - simpleTimePicker.Width) / 2), y, simpleTimePicker.Width,
                simpleTimePicker.Height);
        }

        /// <summary>
        /// Unlike AdjustSize, this sets Bounds without comparing sizes first and without updating
        /// the designer's Size property.
        /// </summary>
        private void OnChildrenSizeChanged(object sender, EventArgs e)
        {
            Size size = GetTimePickerDimensions();
			Bounds = new Rectangle(Bounds.Left, Bounds.Top, size.Width, size.Height);

            PositionChildren();
        }

        private void OnClockTimeChanged(Clock clock, DateTime newTime)
        {
            // If setting a child's Value raises that child's ValueChange again, including through
            // the Value setter, the nested call returns here at once instead of looping.
            if (changingClockTime) return;

            changingClockTime = true;

            simpleTimePicker.Value = newTime;
            // The Value setter also pushes the time back to the clock and raises ValueChange if
            // the time differs from _value.
            Value = newTime;

            changingClockTime = false;
        }

        private void OnSimpleTimePickerTimeChanged(SimpleTimePicker picker, TimeChangeEventArgs tca)
        {
            if (changingSimpleTimePickerTime) return;

            changingSimpleTimePickerTime = true;

            // Mirrors OnClockTimeChanged: the clock is updated first, then Value, which also sets
            // the picker and raises ValueChange when the time differs.
            clock.Value = tca.NewTime;
            Value = tca.NewTime;

            changingSimpleTimePickerTime = false;
        }

		#endregion

    }

}
