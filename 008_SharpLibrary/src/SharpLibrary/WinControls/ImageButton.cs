/*
 * A WinForms user control that acts as an image button, with a picture box and a label beneath it.
 * It swaps between unselected, hot and selected images as the mouse enters, leaves and presses. A
 * left press captures the mouse, sets or toggles the selected state and can hide the cursor. Moves
 * while captured build a drag offset, read through MouseDelta, and raise LMouseDrag once movement
 * begins. Releasing the button or losing capture shows the cursor again.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;

namespace SharpLibrary.WinControls
{
	public class ImageButton : System.Windows.Forms.UserControl
	{
		private System.Windows.Forms.PictureBox imageBox;
		private System.Windows.Forms.Label label;
		private System.ComponentModel.IContainer components;
	
		[Description("Raised when selected state changed.")]
		[Category("Image Button Events")]
		public event System.EventHandler SelectedStateChange = null;
	
		[Category("Image Button Events")]
		[Description("Raised when the user drags the mouse in the button glyph.")]
		public event System.Windows.Forms.MouseEventHandler LMouseDrag = null;

		[Category("Image Button Events")]
		[Description("Raised when the user drags the mouse in the button glyph.")]
		public event System.Windows.Forms.MouseEventHandler LMouseDown = null;
	
		[Category("Image Button Events")]
		[Description("Raised when the user releases the left mouse button.")]
		public event System.Windows.Forms.MouseEventHandler LMouseUp = null;
	
		[Category("Image Button Events")]
		[Description("Raised when the user's mouse enters the button glyph.")]
		public event System.EventHandler MouseEnterGlyph = null;

		[Category("Image Button Events")]
		[Description("Raised when the user's mouse exits the button glyph.")]
		public event System.EventHandler MouseLeaveGlyph = null;

		private bool m_toggle;
		/// <summary>
		/// Becomes true at the first nonzero movement after a press; until then LMouseDrag is not
		/// raised.
		/// </summary>
		private bool m_started;
		private bool m_hideCursor;
		/// <summary>
		/// True while this control owes a Cursor.Show for its own Cursor.Hide, so Show is never
		/// called twice for one press.
		/// </summary>
		private bool m_cursorHidden;
		/// <summary>
		/// True only while MouseMove drops and retakes capture to move the cursor, so the
		/// capture-changed handler ignores that loss.
		/// </summary>
		private bool m_resetting;
		/// <summary>
		/// With HideCursor on, this is a running sum of movement since the drag started; with it
		/// off, it is the offset from the start point.
		/// </summary>
		private Point m_delta;
		private Point m_startMouse;
		private System.Drawing.Image m_selImage;
		private System.Drawing.Image m_hotImage;
		private System.Drawing.Image m_Image;
		/// <summary>
		/// The image shown whenever the button is not selected: the hot image while hovered, if one
		/// is set, otherwise the unselected image.
		/// </summary>
		private System.Drawing.Image m_curImage;
		private bool m_selState;

		public ImageButton()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
			// Wired here rather than in InitializeComponent; it restores the cursor when capture
			// is lost.
			this.imageBox.MouseCaptureChanged += new System.EventHandler(this.imageBox_MouseCaptureChanged);
			m_selState = false;
			m_curImage = null;
			m_delta.X = 0;
			m_delta.Y = 0;
			m_hideCursor = true;
			m_toggle = false;
		}

		[Localizable(true), Description("Picture Box"), Category("Image Button Properties")]
		public PictureBox PicBox
		{
			get { return imageBox; }
		}

		[Description("Selected State Image"), Localizable(true), DefaultValue(null)]
		[Category("Image Button Properties")]
		public System.Drawing.Image SelectedImage
		{
			set 
			{
				m_selImage = value;
				if(m_selState == true)
				{
					imageBox.Image = m_selImage;
				}
				else
				{
					imageBox.Image = m_curImage;
				}
			}
			get { return m_selImage; }
		}

		[DefaultValue(true), Description("Hide Cursor on Drag"), Category("Image Button Properties"), Localizable(true)]
		public bool HideCursor
		{
			set { m_hideCursor = value; }
			get { return m_hideCursor; }
		}

		[Description("Mouse Drag Delta"), Category("Image Button Properties"), Localizable(true)]
		public Point MouseDelta
		{
			get { return m_delta; }
		}

		[Description("Unselected State Image"), Localizable(true), DefaultValue(null)]
		[Category("Image Button Properties")]
		public System.Drawing.Image UnselectedImage
		{
			set 
			{ 
				m_Image = value;
				// If the box is showing a non-null hot image, the pointer is hovering, so
				// m_curImage keeps the hot image and the new image appears on leave.
				if((imageBox.Image != m_hotImage) || (imageBox.Image == null))
				{
					m_curImage = m_Image;
				}
				if(m_selState == true)
				{
					imageBox.Image = m_selImage;
				}
				else
				{
					imageBox.Image = m_curImage;
				}
			}
			get { return m_Image; }
		}

		[Description("Hot State Image"), Localizable(true), DefaultValue(null)]
		[Category("Image Button Properties")]
		public System.Drawing.Image HotImage
		{
			set { m_hotImage = value; }
			get { return m_hotImage; }
		}

		[Description("Label Text"), Category("Image Button Properties"), Localizable(true), DefaultValue("label")]
		public string SliderLabel
		{
			set { label.Text = value; }
			get { return label.Text; }

		}

		[Description("Selected State"), Category("Image Button Properties"), Localizable(true), DefaultValue(false)]
		public bool Selected
		{
			set
			{
				bool oldValue = m_selState;
				m_selState = value;
				if(m_selState == true)
				{
					imageBox.Image = m_selImage;
				}
				else
				{
					imageBox.Image = m_curImage;
				}
				// Raised only on a real change; assigning the same value just reapplies the image.
				if((this.SelectedStateChange != null) && (oldValue != m_selState))
				{
					this.SelectedStateChange(this, System.EventArgs.Empty);
				}
			}
			get { return m_selState; }
		}

		[Description("Toggle"), Category("Image Button Properties"), Localizable(true), DefaultValue(false)]
		public bool Toggle
		{
			set { m_toggle = value; }
			get { return m_toggle; }
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.imageBox = new System.Windows.Forms.PictureBox();
			this.label = new System.Windows.Forms.Label();
			((System.ComponentModel.ISupportInitialize)(this.imageBox)).BeginInit();
			this.SuspendLayout();
			// 
			// imageBox
			// 
			this.imageBox.Anchor = ((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right);
			this.imageBox.BackColor = System.Drawing.SystemColors.Control;
			this.imageBox.Location = new System.Drawing.Point(0, 0);
			this.imageBox.Name = "imageBox";
			this.imageBox.Size = new System.Drawing.Size(56, 50);
			this.imageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
			this.imageBox.TabIndex = 0;
			this.imageBox.TabStop = false;
			this.imageBox.MouseLeave += new System.EventHandler(this.imageBox_MouseLeave);
			this.imageBox.MouseDown += new System.Windows.Forms.MouseEventHandler(this.imageBox_MouseDown);
			this.imageBox.MouseMove += new System.Windows.Forms.MouseEventHandler(this.imageBox_MouseMove);
			this.imageBox.MouseUp += new System.Windows.Forms.MouseEventHandler(this.imageBox_MouseUp);
			this.imageBox.MouseEnter += new System.EventHandler(this.imageBox_MouseEnter);
			// 
			// label
			// 
			this.label.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.label.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.label.Location = new System.Drawing.Point(0, 51);
			this.label.Name = "label";
			this.label.Size = new System.Drawing.Size(56, 10);
			this.label.TabIndex = 1;
			this.label.Text = "label";
			this.label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.label.UseCompatibleTextRendering = true;
			// 
			// ImageButton
			// 
			this.Controls.Add(this.label);
			this.Controls.Add(this.imageBox);
			this.Name = "ImageButton";
			this.Size = new System.Drawing.Size(56, 61);
			((System.ComponentModel.ISupportInitialize)(this.imageBox)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The hot image is remembered even while selected, but it is only displayed when the
		/// button is not selected.
		/// </summary>
		private void imageBox_MouseEnter(object sender, System.EventArgs e)
		{
			if(m_hotImage != null)
			{
				m_curImage = m_hotImage;
				if(m_selState == false)
				{
					imageBox.Image = m_curImage;
				}
			}

			if(this.MouseEnterGlyph != null)
			{
				this.MouseEnterGlyph(this, e);
			}
		}

		private void imageBox_MouseLeave(object sender, System.EventArgs e)
		{
			// Leaving always falls back to the unselected image, whether or not the hot image was
			// in use.
			m_curImage = m_Image;
			if(m_selState == false)
			{
				imageBox.Image = m_curImage;
			}
			if(this.MouseLeaveGlyph != null)
			{
				this.MouseLeaveGlyph(this, e);
			}
		}
	
		private void imageBox_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(e.Button != System.Windows.Forms.MouseButtons.Left)
			{
				return;
			}
			imageBox.Capture = true;
			bool oldValue = m_selState;
			// Without Toggle a press always selects; with Toggle each left press flips the state.
			if(!m_toggle)
			{
				m_selState = true;
			}
			else
			{
				m_selState = !m_selState;
			}
			// Uses m_Image rather than m_curImage, so toggling off while hovering shows the plain
			// image instead of the hot one.
			imageBox.Image = (m_selState == true) ? m_selImage : m_Image;
			if((this.SelectedStateChange != null) && (oldValue != m_selState))
			{
				this.SelectedStateChange(this, System.EventArgs.Empty);
			}
			// Forces an immediate repaint so the new image shows before the handlers run.
			imageBox.Update();

			m_startMouse.X = e.X;
			m_startMouse.Y = e.Y;
			m_delta.X = 0;
			m_delta.Y = 0;
			m_started = false;
			if(m_hideCursor)
			{
				// Cursor.Hide is counted, so each press must be matched by the Show in MouseUp,
				// which runs only for the left button, or by the Show when capture is lost.
				Cursor.Hide();
				m_cursorHidden = true;
			}
			if(this.LMouseDown != null)
			{
				this.LMouseDown(this, e);
			}
		}
	
		private void imageBox_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(imageBox.Capture)
			{
				if(m_hideCursor)
				{
					// The offset is added, then the cursor is moved back to the press point, so
					// the sum can keep growing past screen edges. Example: a press at (10,10) and
					// a move to (13,8) add (3,-2), and the cursor returns to (10,10).
					m_delta.X += e.X - m_startMouse.X;
					m_delta.Y += e.Y - m_startMouse.Y;
					m_resetting = true;
					imageBox.Capture = false;
					Cursor.Position = imageBox.PointToScreen(m_startMouse);
					imageBox.Capture = true;
					m_resetting = false;
				}
				else
				{
					m_delta.X = e.X - m_startMouse.X;
					m_delta.Y = e.Y - m_startMouse.Y;
				}
				// At the first movement the delta is zeroed, and without HideCursor the start
				// point moves to the current position. Example: a move from (10,10) to (12,10)
				// gives (2,0), so the drag starts, the delta resets to (0,0) and the start point
				// becomes (12,10).
				if(!m_started)
				{
					m_started = (Math.Abs(m_delta.X) > 0) || (Math.Abs(m_delta.Y) > 0);
					if(m_started)
					{
						if(!m_hideCursor)
						{
							m_startMouse.X = e.X;
							m_startMouse.Y = e.Y;
						}
						m_delta.X = 0;
						m_delta.Y = 0;
					}
				}
				// Drag events are raised on every captured move after the start, including the
				// move that began the drag.
				if((m_started) && (this.LMouseDrag != null))
				{
					this.LMouseDrag(this, e);
				}
			}
		}
	
		private void imageBox_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if(e.Button != System.Windows.Forms.MouseButtons.Left)
			{
				return;
			}
			// Dropping capture raises MouseCaptureChanged, which usually shows the cursor first;
			// the flag check below then prevents a second Show.
			imageBox.Capture = false;
			if(m_cursorHidden)
			{
				Cursor.Show();
				m_cursorHidden = false;
			}
			if(this.LMouseUp != null)
			{
				this.LMouseUp(this, e);
			}
		}

		private void imageBox_MouseCaptureChanged(object sender, System.EventArgs e)
		{
			// Covers capture lost without a left-button release, such as another window taking the
			// mouse, but skips the deliberate drop in MouseMove.
			if(!m_resetting && !imageBox.Capture && m_cursorHidden)
			{
				Cursor.Show();
				m_cursorHidden = false;
			}
		}
	}
}
