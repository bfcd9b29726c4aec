/*
 * A radio-style selectable item whose glyph doubles as a drag handle. A left press on the glyph
 * selects the item, captures the mouse and records the start point. Moves while the button is held
 * report the offset from that point through MouseDelta and LMouseDrag, and release ends capture
 * and raises LMouseUp. Clicking the label also selects the item. The Selected setter swaps the
 * glyph images and raises SelectedStateChange only when the value changes.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;

namespace SharpLibrary.WinControls {
    public class RadioSlider : UserControl {
        /// <summary>
        /// Offset of the pointer from the press point, in glyph coordinates. It keeps its last
        /// value after release.
        /// </summary>
        private Point m_delta;
        private bool m_sel;
        private Point m_startMouse;

        [Description("Selected State")]
        [Category("Slider Properties")]
        [Localizable(true)]
        public bool Selected {
            get { return m_sel; }
            set {
                // The old value is kept so the event fires only on a real change; setting true
                // twice redraws but raises nothing.
                bool oldValue = m_sel;
                
                m_sel = value;
                
                // Image 0 is the unselected glyph; images 1 and 2 are the selected glyph and its
                // background.
                if (m_sel == true) {
                    Glyph.Image = glyphs.Images[1];
                    Glyph.BackgroundImage = glyphs.Images[2];
                } else {
                    Glyph.Image = glyphs.Images[0];
                    Glyph.BackgroundImage = null;
                }
                
                if (oldValue != m_sel && SelectedStateChange != null) {
                    SelectedStateChange(this, EventArgs.Empty);
                }
            }
        }

        [Description("Mouse Drag Delta")]
        [Category("Slider Properties")]
        [Localizable(true)]
        public Point MouseDelta {
            get { return m_delta; }
        }

        [Description("Label Text")]
        [Category("Slider Properties")]
        [Localizable(true)]
        public string SliderLabel {
            get { return label1.Text; }
            set { label1.Text = value; }
        }

        [Description("Raised when the user drags the mouse in the button glyph.")]
        [Category("Slider Events")]
        public event MouseEventHandler LMouseDrag;

        [Description("Raised when the user drags the mouse in the button glyph.")]
        [Category("Slider Events")]
        public event MouseEventHandler LMouseDown;

        [Description("Raised when the user releases the left mouse button.")]
        [Category("Slider Events")]
        public event MouseEventHandler LMouseUp;

        [Description("Raised when the slider is selected.")]
        [Category("Slider Events")]
        public event EventHandler SelectedStateChange;

        public RadioSlider() {
            InitializeComponent();
            
            m_delta.X = 0;
            m_delta.Y = 0;
        }

        #region Component Designer generated code
        private System.ComponentModel.IContainer components;

        protected override void Dispose( bool disposing ) {
        if( disposing && components != null ) {
            components.Dispose();
        }
        base.Dispose( disposing );
        }

        private void InitializeComponent() {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RadioSlider));
        this.Glyph = new System.Windows.Forms.PictureBox();
        this.label1 = new System.Windows.Forms.Label();
        this.glyphs = new ImageListEx();
        ((System.ComponentModel.ISupportInitialize)(this.Glyph)).BeginInit();
        this.SuspendLayout();
        // 
        // Glyph
        // 
        this.Glyph.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
        this.Glyph.Cursor = System.Windows.Forms.Cursors.SizeWE;
        this.Glyph.Image = ((System.Drawing.Image)(resources.GetObject("Glyph.Image")));
        this.Glyph.Location = new System.Drawing.Point(2, 0);
        this.Glyph.Name = "Glyph";
        this.Glyph.Size = new System.Drawing.Size(20, 20);
        this.Glyph.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
        this.Glyph.TabIndex = 0;
        this.Glyph.TabStop = false;
        this.Glyph.MouseDown += new System.Windows.Forms.MouseEventHandler(this.Glyph_MouseDown);
        this.Glyph.MouseMove += new System.Windows.Forms.MouseEventHandler(this.Glyph_MouseMove);
        this.Glyph.MouseUp += new System.Windows.Forms.MouseEventHandler(this.Glyph_MouseUp);
        // 
        // label1
        // 
        this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
        this.label1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.label1.Location = new System.Drawing.Point(24, 3);
        this.label1.Name = "label1";
        this.label1.Size = new System.Drawing.Size(106, 16);
        this.label1.TabIndex = 1;
        this.label1.Text = "label1";
        this.label1.Click += new System.EventHandler(this.label1_Click);
        // 
        // glyphs
        // 
        this.glyphs.Images.AddRange(new System.Drawing.Image[] {
            ((System.Drawing.Image)(resources.GetObject("glyphs.Images"))),
            ((System.Drawing.Image)(resources.GetObject("glyphs.Images1"))),
            ((System.Drawing.Image)(resources.GetObject("glyphs.Images2")))});
        this.glyphs.ImageSize = new System.Drawing.Size(19, 17);
        // 
        // RadioSlider
        // 
        this.Controls.Add(this.label1);
        this.Controls.Add(this.Glyph);
        this.Name = "RadioSlider";
        this.Size = new System.Drawing.Size(134, 20);
        ((System.ComponentModel.ISupportInitialize)(this.Glyph)).EndInit();
        this.ResumeLayout(false);

        }
        #endregion
        System.Windows.Forms.PictureBox Glyph;
        Label label1;    
        private ImageListEx glyphs;

        private void Glyph_MouseDown(object sender, MouseEventArgs e) {
            if (e.Button != MouseButtons.Left) {
                return;
            }
            // Capture keeps MouseMove arriving at the glyph even when the pointer leaves it during
            // a drag.
            Glyph.Capture = true;
            this.Selected = true;
            // Repaints at once so the selected glyph shows before the LMouseDown handlers run.
            Glyph.Update();
            m_startMouse.X = e.X;
            m_startMouse.Y = e.Y;
            if (this.LMouseDown != null) {
                LMouseDown(this, e);
            }
        }

        private void Glyph_MouseMove(object sender, MouseEventArgs e) {
            // Moves without a held press on the glyph are ignored. The delta is, for example, (15,
            // -3) when the pointer is 15 right of and 3 above the press point.
            if (Glyph.Capture && (e.Button & MouseButtons.Left) == MouseButtons.Left) {
                m_delta.X = e.X - m_startMouse.X;
                m_delta.Y = e.Y - m_startMouse.Y;
                if (this.LMouseDrag != null) {
                    LMouseDrag(this, e);
                }

            }
        }

        private void Glyph_MouseUp(object sender, MouseEventArgs e) {
            if (e.Button != MouseButtons.Left) {
                return;
            }
            Glyph.Capture = false;
            if (this.LMouseUp != null) {
                LMouseUp(this, e);
            }
        }

        /// <summary>
        /// Within this class, selection is only ever set to true; clearing it is left to whoever
        /// sets Selected.
        /// </summary>
        private void label1_Click(object sender, EventArgs e) {
            this.Selected = true;
        }
    }
}
