/*
 * Combines a skinned horizontal slider, a three-decimal numeric box, a label and a zoom button
 * into one floating-point slider control. Dragging the slider snaps its value to a power-of-ten
 * step in RoundSet and shows it in the numeric box. Typing in the box pushes the value to the
 * slider and clamps the box to FloatMin..FloatMax. Both paths raise ValueChange, and the flags
 * round and suppressValueChanged stop the two controls from bouncing a change back and forth. The
 * zoom button cycles magState through 0, 1 and 2, which sets the slider's FloatRange to the full
 * span, a tenth of it or a hundredth of it, and the box's step follows.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.ComponentModel;

namespace SharpLibrary.WinControls {
    public class HFloatSkinnedSlider : UserControl {
        /// <summary>
        /// Zoom level. SetMagState and ScaleRangeToMag wrap it back into 0 to 2, where 0 is shown
        /// as 1:1, 1 as 1:10 and 2 as 1:100.
        /// </summary>
        protected int magState;
        protected double lastVal;
        /// <summary>
        /// True except while ValueControl_ValueChanged is pushing a typed value to the slider.
        /// While it is false, slider changes are copied into the box unrounded and raise no
        /// ValueChange.
        /// </summary>
        protected bool round;
        /// <summary>
        /// Whether the left button was pressed in the slider or the numeric box and has not yet
        /// been released.
        /// </summary>
        protected bool mDown;
        [Description("Maximum Range")]
        [Category("Slider Properties")]
        [DefaultValue(100)]
        [Localizable(true)]
        public double FloatMax {
            get {
                return HCustomSlider.FloatMax;
            }
            // Recomputes FloatRange so the current zoom stays the same fraction of the new span.
            set {
                HCustomSlider.FloatMax = value;
                ScaleRangeToMag();
            }
        }
        [Description("Minimum Range")]
        [Category("Slider Properties")]
        [DefaultValue(0)]
        [Localizable(true)]
        public double FloatMin {
            get {
                return HCustomSlider.FloatMin;
            }
            // As with FloatMax, the zoomed range is rebuilt from the new span.
            set {
                HCustomSlider.FloatMin = value;
                ScaleRangeToMag();
            }
        }
        
        [Description("Float Value")]
        [Category("Slider Properties")]
        [DefaultValue(0)]
        [Localizable(true)]
        public double FloatValue {
            // Reads the numeric box, not the slider, and clamps it to FloatMin..FloatMax, because
            // the constructor leaves the box's own limits wide open.
            get {
                double val = Convert.ToDouble(ValueControl.Value);
                val = Math.Max(val, HCustomSlider.FloatMin);
                val = Math.Min(val, HCustomSlider.FloatMax);
                return Convert.ToDouble(val);
            }
            // Goes through the box, so ValueControl_ValueChanged then moves the slider, clamps the
            // box and raises ValueChange.
            set {
                ValueControl.Value = Convert.ToDecimal(value);
            }
        }
        
        [Description("Slider Range")]
        [Category("Slider Properties")]
        [DefaultValue(100)]
        [Localizable(true)]
        public double FloatRange {
            get {
                return HCustomSlider.FloatRange;
            }
            set {
                HCustomSlider.FloatRange = value;
            }
        }
        [Description("Custom HSlider")]
        [Category("Slider Properties")]
        [Localizable(true)]
        public HCustomSkinnedSlider HSlider {
            get { return this.HCustomSlider; }
        }
        [Description("Slider Label Control")]
        [Category("Slider Properties")]
        [Localizable(true)]
        public Label SliderLabelControl {
            get { return Label; }
        }
        [Description("Label Text")]
        [Category("Slider Properties")]
        [Localizable(true)]
        public string SliderLabel {
            get { return Label.Text; }
            set { Label.Text = value; }
        }
        [Description("Zoom")]
        [Category("Slider Properties")]
        [DefaultValue(0)]
        [Localizable(true)]
        public int Zoom {
            get {
                return magState;
            }
            // Any int is accepted, because ScaleRangeToMag wraps values above 2 to 0 and values
            // below 0 to 2: 5 becomes 0 and -1 becomes 2.
            set {
                magState = value;
                ScaleRangeToMag();
            }
        }
        /// <summary>
        /// Hidden from the designer because it only reflects live mouse state.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public bool LeftMouseDown {
            get { return mDown; }
        }

    

        [Description("Raised when the value of the slider changes")]
        [Category("Slider Events")]
        public event EventHandler ValueChange;
        [Description("Raised when mouse goes down in slider")]
        [Category("Slider Events")]
        public event MouseEventHandler SliderMouseDown;
        [Description("Raised when mouse goes up in slider")]
        [Category("Slider Events")]
        public event MouseEventHandler SliderMouseUp;
        [Description("Raised when mouse goes down in numeric control")]
        [Category("Slider Events")]
        public event MouseEventHandler NumericMouseDown;
        [Description("Raised when mouse goes up in numeric control")]
        [Category("Slider Events")]
        public event MouseEventHandler NumericMouseUp;

       

        #region Component Designer generated code
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose( bool disposing ) {
        if( disposing && components != null) {
            components.Dispose();
        }
        base.Dispose( disposing );
        }

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(HFloatSkinnedSlider));
        this.Label = new System.Windows.Forms.Label();
        this.ValueControl = new System.Windows.Forms.NumericUpDown();
        this.StateButton = new ButtonEx();
        this.HCustomSlider = new HCustomSkinnedSlider();
        this.imageListEx1 = new ImageListEx();
        this.SuspendLayout();
        // 
        // Label
        // 
        this.Label.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
        | System.Windows.Forms.AnchorStyles.Right)));
        this.Label.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.Label.Location = new System.Drawing.Point(3, 7);
        this.Label.Name = "Label";
        this.Label.Size = new System.Drawing.Size(187, 14);
        this.Label.TabIndex = 2;
        this.Label.Text = "Float Slider";
        this.Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // ValueControl
        // 
        this.ValueControl.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
        this.ValueControl.BackColor = System.Drawing.SystemColors.ControlLightLight;
        this.ValueControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
        this.ValueControl.DecimalPlaces = 3;
        this.ValueControl.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.ValueControl.Location = new System.Drawing.Point(194, 4);
        this.ValueControl.Name = "ValueControl";
        this.ValueControl.Size = new System.Drawing.Size(68, 21);
        this.ValueControl.TabIndex = 6;
        this.ValueControl.ValueChanged += new System.EventHandler(this.ValueControl_ValueChanged);
        this.ValueControl.MouseDown += new MouseEventHandler(ValueControl_MouseDown);
        this.ValueControl.MouseUp += new MouseEventHandler(ValueControl_MouseUp);
        // 
        // StateButton
        // 
        this.StateButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.StateButton.BorderColor = System.Drawing.SystemColors.ButtonFace;
        this.StateButton.DrawFocusRectangle = false;
        this.StateButton.DrawRoundedCorners = true;
        this.StateButton.Font = new System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.StateButton.Location = new System.Drawing.Point(227, 26);
        this.StateButton.Name = "StateButton";
        this.StateButton.NormalGradientColor.End = System.Drawing.SystemColors.ButtonFace;
        this.StateButton.NormalGradientColor.Start = System.Drawing.SystemColors.ButtonHighlight;
        this.StateButton.PressedGradientColor.End = System.Drawing.SystemColors.ButtonHighlight;
        this.StateButton.PressedGradientColor.Start = System.Drawing.SystemColors.ButtonHighlight;
        this.StateButton.Size = new System.Drawing.Size(36, 16);
        this.StateButton.TabIndex = 5;
        this.StateButton.Text = "1:100";
        this.StateButton.UseVisualStyleBackColor = true;
        this.StateButton.VisualStyle = VisualStyle.Office2003;
        this.StateButton.Click += new System.EventHandler(this.StateButton_Click);
        // 
        // HCustomSlider
        // 
        this.HCustomSlider.AllowScaleCore = true;
        this.HCustomSlider.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
                    | System.Windows.Forms.AnchorStyles.Right)));
        this.HCustomSlider.Cursor = System.Windows.Forms.Cursors.SizeWE;
        this.HCustomSlider.FloatBias = 1000;
        this.HCustomSlider.FloatMax = 100;
        this.HCustomSlider.FloatMin = 0;
        this.HCustomSlider.FloatRange = 1;
        this.HCustomSlider.FloatValue = 0;
        this.HCustomSlider.Location = new System.Drawing.Point(0, 26);
        this.HCustomSlider.Maximum = 100000;
        this.HCustomSlider.Name = "HCustomSlider";
        this.HCustomSlider.Size = new System.Drawing.Size(222, 16);
        this.HCustomSlider.TabIndex = 0;
        this.HCustomSlider.Text = "hCustomSkinnedSlider1";
        this.HCustomSlider.TrackerImageList = this.imageListEx1;
        this.HCustomSlider.ValueChange += new System.EventHandler(this.HCustomSlider_ValueChange);
        this.HCustomSlider.MouseDown += new MouseEventHandler(HCustomSlider_MouseDown);
        this.HCustomSlider.MouseUp += new MouseEventHandler(HCustomSlider_MouseUp);
        // 
        // imageListEx1
        // 
        this.imageListEx1.Images.AddRange(new System.Drawing.Image[] {
            ((System.Drawing.Image)(resources.GetObject("imageListEx1.Images"))),
            ((System.Drawing.Image)(resources.GetObject("imageListEx1.Images1"))),
            ((System.Drawing.Image)(resources.GetObject("imageListEx1.Images2"))),
            ((System.Drawing.Image)(resources.GetObject("imageListEx1.Images3")))});
        this.imageListEx1.ImageSize = new System.Drawing.Size(13, 13);
        // 
        // HFloatSkinnedSlider
        // 
        this.Controls.Add(this.ValueControl);
        this.Controls.Add(this.StateButton);
        this.Controls.Add(this.Label);
        this.Controls.Add(this.HCustomSlider);
        this.DoubleBuffered = true;
        this.Name = "HFloatSkinnedSlider";
        this.Size = new System.Drawing.Size(264, 42);
        this.ResumeLayout(false);

        }
        #endregion

        private HCustomSkinnedSlider HCustomSlider;
        private Label Label;
        private ImageListEx imageListEx1;
        private ButtonEx StateButton;
        private System.Windows.Forms.NumericUpDown ValueControl;

        /// <summary>
        /// Set by RoundSet while it writes the box, so ValueControl_ValueChanged ignores that write
        /// and does not push the value back to the slider.
        /// </summary>
        protected bool suppressValueChanged;

        public HFloatSkinnedSlider() {
            this.InitializeComponent();
            
            this.magState = 0;
            this.mDown = false;
            this.round = true;
            this.suppressValueChanged = false;
            
            // Because magState still equals the old value, the range factor is 10^0 and this call
            // only sets the button text and the box step. ScaleRangeToMag then derives FloatRange
            // from the span.
            SetMagState(this.magState);
            ScaleRangeToMag();
            
            // Opens the box to the most negative and most positive decimal. NumericUpDown throws
            // when Value is set outside Minimum..Maximum, so clamping to FloatMin and FloatMax is
            // done in code instead.
            this.ValueControl.Minimum = new decimal(new int[] {
                                                         -1,
                                                         -1,
                                                         -1,
                                                         -2147483648});
            this.ValueControl.Maximum = new decimal(new int[] {
                                                         -1,
                                                         -1,
                                                         -1,
                                                         0});
            
            this.lastVal = HCustomSlider.FloatValue;
        }

        private void HCustomSlider_ValueChange(object sender, EventArgs e) {
            // Local copy of the box value before the update; it shadows the field. It lets
            // ValueChange fire only when the shown value actually changes.
            double lastVal = Convert.ToDouble(ValueControl.Value);
            if (round) {
                RoundSet();
            } else {
                ValueControl.Value = Convert.ToDecimal(HCustomSlider.FloatValue);
            }
            // Only slider-driven changes raise the event here; when round is false, the numeric
            // handler raises ValueChange itself.
            if (this.ValueChange != null && lastVal != Convert.ToDouble(ValueControl.Value) && round == true) {
                ValueChange(this, EventArgs.Empty);
            }

            this.lastVal = Convert.ToDouble(ValueControl.Value);
        }

        private void ValueControl_ValueChanged(object sender, EventArgs e) {
            if (this.suppressValueChanged == true)
                return;

            // While round is false, any slider ValueChange set off by the next assignment copies
            // the value straight back without snapping it to the step.
            round = false;
            HCustomSlider.FloatValue = (double) ValueControl.Value;
            // The slider is set first, then the box is clamped. Writing the clamped value
            // re-enters this handler with the in-range value.
            if (Convert.ToDouble(ValueControl.Value) > HCustomSlider.FloatMax) {
                ValueControl.Value = Convert.ToDecimal(HCustomSlider.FloatMax);
            } else if (Convert.ToDouble(ValueControl.Value) < HCustomSlider.FloatMin) {
                ValueControl.Value = Convert.ToDecimal(HCustomSlider.FloatMin);
            }
            if (ValueChange != null) {
                ValueChange(this, EventArgs.Empty);
            }

            round = true;
        }

        /// <summary>
        /// Snaps the slider value to the nearest multiple of GetInc and writes it to the box. With
        /// inc 0.1 and value 12.34: (12.34 + 0.05) / 0.1 = 123.9, floored to 123, giving 12.3. A
        /// value of 12.36 gives 124.1, floored to 124, giving 12.4.
        /// </summary>
        private void RoundSet() {
            
            double inc = this.GetInc();
            
            // Values at either end are only rounded to the box's three decimals. An end such as
            // 99.97 with step 1 therefore stays 99.97 instead of snapping to 100, past FloatMax.
            if (HCustomSlider.FloatValue != HCustomSlider.FloatMax && HCustomSlider.FloatValue != HCustomSlider.FloatMin) {
                suppressValueChanged = true;
                inc = Math.Round(  Math.Floor((HCustomSlider.FloatValue + 0.5 * inc)/inc)*inc, ValueControl.DecimalPlaces);
                ValueControl.Value = Convert.ToDecimal(Math.Round(inc,ValueControl.DecimalPlaces));
            } 
            
            else {
                suppressValueChanged = true;
                inc = Math.Round(HCustomSlider.FloatValue, ValueControl.DecimalPlaces);
                ValueControl.Value = Convert.ToDecimal(inc);
            }
            
            lastVal = inc;
            suppressValueChanged = false;
        }

        /// <summary>
        /// Applies a zoom change relative to oldValue by multiplying FloatRange by 10^(oldValue -
        /// magState). Going from 0 to 1 or from 1 to 2 divides it by 10, and the wrap from 2 back
        /// to 0 multiplies it by 100.
        /// </summary>
        private void SetMagState(int oldValue) {
            
            // wrap
            if (magState > 2) {
                magState = 0;
            } else if (magState < 0) {
                magState = 2;
            }

            // set label
            if (magState == 0) {
                StateButton.Text = "1:1";
            } else if (magState == 1) {
                StateButton.Text = "1:10";
            } else if (magState == 2) {
                StateButton.Text = "1:100";
            }
            
            // adjust slider
            FloatRange = Math.Pow(10,(oldValue-magState)) * FloatRange;
            // adjust number control
            ValueControl.Increment = Convert.ToDecimal(Math.Max(GetInc()/10,0.001));
        }

        // obtain round base 10 value
        private double GetInc() {
            // Picks whichever power of ten is nearer to a hundredth of FloatRange, comparing the
            // floor and ceiling powers by absolute distance, with ties going to the lower power.
            // FloatRange 30 gives 0.3, which lies between 0.1 and 1 and is nearer 0.1. FloatRange
            // 60 gives 0.6, which is nearer 1.
            double divVal = this.FloatRange / 100;
            double logFlVal = Math.Log10(divVal);
            double floorVal = Math.Pow(10, (Math.Floor(logFlVal)));
            double ceilVal = Math.Pow(10, (Math.Ceiling(logFlVal)));
            
            if (Math.Abs(divVal - floorVal) <= Math.Abs(divVal - ceilVal)) {
                logFlVal = floorVal;
            } else {
                logFlVal = ceilVal;
            }

            return logFlVal;
        }

        /// <summary>
        /// Rebuilds FloatRange from FloatMax - FloatMin rather than from the current range. With
        /// 0..100, the three zooms give ranges of 100, 10 and 1. The box step is a tenth of GetInc
        /// but at least 0.001, to match three decimal places, so those ranges give steps of 0.1,
        /// 0.01 and 0.001.
        /// </summary>
        private void ScaleRangeToMag() {
            double fullRange = this.HCustomSlider.FloatMax - this.HCustomSlider.FloatMin;
            
            // wrap
            if (magState > 2) {
                magState = 0;
            } else if (magState < 0) {
                magState = 2;
            }
            
            // set label
            if (magState == 0) {
                StateButton.Text = "1:1";
            } else if (magState == 1) {
                StateButton.Text = "1:10";
            } else if (magState == 2) {
                StateButton.Text = "1:100";
            }
            
            // adjust slider
            if (magState == 1) {
                this.FloatRange = fullRange / 10.0;
            } else if (magState == 0) {
                this.FloatRange = fullRange;
            } else if (magState == 2) {
                this.FloatRange = fullRange / 100.0;
            }
            // adjust number control
            this.ValueControl.Increment = Convert.ToDecimal(Math.Max(GetInc()/10,0.001));
        }

        /// <summary>
        /// Each click moves one zoom level further: 1:1, then 1:10, then 1:100, then back to 1:1.
        /// </summary>
        private void StateButton_Click(object sender, EventArgs e) {
            int oldValue = this.magState;
            magState++;
            SetMagState(oldValue);
        }

        private void HCustomSlider_MouseDown(object sender, MouseEventArgs e) {
            // Only a left press sets the flag. The slider's event args are forwarded with this
            // control as sender, so their coordinates stay relative to the slider.
            mDown = e.Button == MouseButtons.Left;
            if (this.SliderMouseDown != null)
                this.SliderMouseDown(this, e);
        }

        private void HCustomSlider_MouseUp(object sender, MouseEventArgs e) {
            mDown = false;
            if (this.SliderMouseUp != null)
                this.SliderMouseUp(this, e);
        }

        /// <summary>
        /// Same tracking for the numeric box, forwarded as NumericMouseDown with the box's
        /// coordinates.
        /// </summary>
        private void ValueControl_MouseDown(object sender, MouseEventArgs e) {
            mDown = e.Button == MouseButtons.Left;
            if (this.NumericMouseDown != null)
                this.NumericMouseDown(this, e);
        }

        private void ValueControl_MouseUp(object sender, MouseEventArgs e) {
            mDown = false;
            if (this.NumericMouseUp != null)
                this.NumericMouseUp(this, e);
        }

        private void ValueControl_LocationChanged(object sender, EventArgs e) {
            return;
        }
    }
}
