/*
 * A combo box whose dropdown shows a Calculator. The calculator's value changes are copied into
 * the combo box text and raised again through ValueChange, and its size changes set the dropdown
 * window's width and height. The constructor makes the calculator the dropdown child and turns off
 * child resizing and the grip. It then subscribes both handlers and syncs the size once, so the
 * dropdown fits before any event fires.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Represents an AdvancedComboBox containing an Calculator as the 
	/// control to be displayed in the dropdown portion of the ComboBox
	/// </summary>
	[ToolboxItem(true)]
	[DefaultEvent("ValueChange")]
	public class CalculatorComboBox : AdvancedComboBox
	{
		/// <summary>
		/// Invocation list behind ValueChange, changed without locks by the accessors and invoked
		/// in OnCalculatorValueChanged.
		/// </summary>
		private ValueChangedEventHandler cv;
		private Calculator calculator;

		[Category("CalculatorComboBox Events"),
		Description("Raised when the Calculator Value property changes")]
		public event ValueChangedEventHandler ValueChange
		{
			add
			{
				ValueChangedEventHandler handler2;
				ValueChangedEventHandler cv = this.cv;
				do
				{
					handler2 = cv;
					ValueChangedEventHandler handler3 = (ValueChangedEventHandler) Delegate.Combine(handler2, value);
					// The combined list is stored only if the field still equals the snapshot; if
					// another thread changed it in between, the loop retries with the fresh value
					// so no subscription is lost.
					cv = System.Threading.Interlocked.CompareExchange<ValueChangedEventHandler>(ref this.cv, handler3, handler2);
				}
				while (cv != handler2);
			}
			remove
			{
				ValueChangedEventHandler handler2;
				ValueChangedEventHandler cv = this.cv;
				do
				{
					handler2 = cv;
					ValueChangedEventHandler handler3 = (ValueChangedEventHandler) Delegate.Remove(handler2, value);
					// Same compare-and-retry loop as add, here removing the handler.
					cv = System.Threading.Interlocked.CompareExchange<ValueChangedEventHandler>(ref this.cv, handler3, handler2);
				}
				while (cv != handler2);
			}
		}

		public CalculatorComboBox()
		{
			this.calculator = new Calculator();
			this.dropDownWindow.ChildControl = this.calculator;
			this.allowChildResize = false;
			// Only a false value gets through this property's override, so the grip stays off.
			this.ShowResizeGrip = false;

			// force creation of child control handle
			IntPtr h = this.calculator.Handle;

			// get rid of 3D border
			this.calculator.BorderStyleEx = BorderStyleEx.None;
			this.calculator.ShowDisplayArea = false;
			this.calculator.BackColor = SystemColors.Control;

			// register for property updates
            this.calculator.ValueChange += new ValueChangedEventHandler(OnCalculatorValueChanged);
            this.calculator.SizeChanged += new EventHandler(OnCalculatorSizeChanged);

			// sync size of dropdown to calculator
			OnCalculatorSizeChanged(this, EventArgs.Empty);

			// initialize text
			this.Text = "0.";
		}

		protected override void ClearUnwantedProperties()
		{
			// The base call may reset properties, so the calculator's border setting is applied
			// again afterwards.
			base.ClearUnwantedProperties();

			// re-populate removed properties with original values
			this.calculator.BorderStyleEx = BorderStyleEx.None;
		}

        [Category("Advanced ComboBox Properties"),
        Description("The Calculator control displayed on the dropdown portion of the ComboBox"),
        Localizable(true),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public Calculator Calculator
		{
			get {return this.calculator;}
		}

        [Description("Height of the dropdown window"),
        DefaultValue(200),
        Browsable(false),
        Localizable(true),
        Category("Advanced ComboBox Properties"),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override int DropDownHeight
		{
			get
			{
				return base.DropDownHeight;
			}
			set {base.DropDownHeight = value;}
		}

        [Description("Width of the dropdown window"),
        DefaultValue(-1),
        Browsable(false),
        Localizable(true),
        Category("Advanced ComboBox Properties"),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override int DropDownWidth
		{
			get
			{
				return base.DropDownWidth;
			}
			set {base.DropDownWidth = value;}
		}

        [Description("Whether to show or not to show the resize bar at the bottom of the dropdown window"),
        DefaultValue(true),
        Localizable(true),
        Category("Advanced ComboBox Properties")]
		public override bool ShowResizeBar
		{	
			get {return base.ShowResizeBar;}
			set
			{
				// The dropdown height includes the resize bar, so changing this property
				// recomputes the dropdown size.
				base.ShowResizeBar = value;
				// adjust dropdown window size
				OnCalculatorSizeChanged(this, EventArgs.Empty);
			}
		}

        [Browsable(false),
		Category("Advanced ComboBox Properties"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override bool ShowResizeGrip
		{
			get {return base.ShowResizeGrip;}
			set
			{
				// Only turning the grip off is passed to the base; setting true is ignored.
				if (base.ShowResizeGrip != value && !value)
				{
					base.ShowResizeGrip = value;
				}
			}

		}

        /// <summary>
        /// The text comes from the calculator's display text rather than from newValue, and
        /// subscribers receive calculator.Value.
        /// </summary>
        private void OnCalculatorValueChanged(Calculator calculator, double newValue)
		{
			// display calculator value in combo box text
			this.Text = calculator.calculatorDisplay.Text;
			// Handlers are invoked only when at least one is subscribed.
			if (cv != null)
			{
				cv(calculator, calculator.Value);
			}
		}

        private void OnCalculatorSizeChanged(object sender, EventArgs e)
		{
			// sync dropdown window size to calculator client size
			DropDownWidth = calculator.Width + 2;
			// For example, a 150x180 calculator gives a 152-wide dropdown that is 202 high with
			// the resize bar shown, or 182 high without it.
			int resizeBarHeight = 20;
			if (!this.ShowResizeBar)
			{
				resizeBarHeight = 0;
			}
			DropDownHeight = calculator.Height + 2 + resizeBarHeight;
		}
	}
}
