using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Base of the sliders drawn from a background bitmap and a tracker image list holding one
	/// image per DrawState (normal, hot, pressed, disabled). It keeps Value within
	/// Minimum..Maximum, raises ValueChange, and moves by the arrow and page keys; the derived
	/// sliders place the tracker and handle the mouse along their axis.
	/// </summary>
	[DefaultEvent("ValueChange")]
	public abstract class SkinnedSlider : Control
	{
		#region Fields
		protected int min;
		protected int max = 100;
		protected int sliderValue;
		protected int previousValue;
		/// <summary>
		/// Position of the tracker centre along the axis, in client pixels.
		/// </summary>
		protected int trackerPos;
		/// <summary>
		/// Distance from the grab point to the tracker centre while the tracker is dragged.
		/// </summary>
		protected int offset;
		protected DrawState drawState = DrawState.Normal;
		/// <summary>
		/// Where the tracker was last drawn; the mouse handlers hit-test against it.
		/// </summary>
		protected Rectangle trackerRect;
		protected ImageListEx trackerImageListValue;
		protected IntPtr hTheme = IntPtr.Zero;
		/// <summary>
		/// Width and height of the themed tracker.
		/// </summary>
		private Size xpThemedTrackDimension = new Size(11, 21);

		private Bitmap sliderBackground;
		private ImageListEx defaultTrackerImageList;
		private SliderStyle style = SliderStyle.Standard;
		private bool allowScaleCore;
		#endregion

		#region Events
		/// <summary>
		/// Raised when Value changes
		/// </summary>
		[Category("Skinned Slider Events"), Description("Raised when the value of the slider changes")]
		public event EventHandler ValueChange;

		/// <summary>
		/// Raised when a SkinnedSliderProperty changes
		/// </summary>
		[Category("Skinned Slider Events"), Description("Raised when a property of the slider changes")]
		public event SkinnedSliderPropertyChangeEventHandler PropertyChange;
		#endregion

		protected SkinnedSlider()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer |
				ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
		}

		protected override void Dispose(bool disposing)
		{
			if (hTheme != IntPtr.Zero)
			{
				UxTheme.CloseThemeData(hTheme);
				hTheme = IntPtr.Zero;
			}
			base.Dispose(disposing);
		}

		#region Drawing
		/// <summary>
		/// Draws the background bitmap over the client area, then the tracker.
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			if (sliderBackground != null)
				e.Graphics.DrawImage(sliderBackground, ClientRectangle);
			DrawTracker(e.Graphics);
		}

		/// <summary>
		/// Draws the tracker at trackerPos in the current DrawState and stores trackerRect.
		/// </summary>
		protected abstract void DrawTracker(Graphics g);

		/// <summary>
		/// The value at a pixel position along the axis.
		/// </summary>
		protected abstract int GetValue(int position);

		/// <summary>
		/// The pixel position of the tracker centre for a value, on an axis of the given length
		/// (-1: the present client length).
		/// </summary>
		protected abstract int GetPosition(int value, int targetLength);
		#endregion

		#region Input
		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged(e);
			drawState = Enabled ? DrawState.Normal : DrawState.Disable;
			Invalidate();
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			if (!Capture && Enabled)
			{
				drawState = DrawState.Normal;
				Invalidate();
			}
		}

		protected override bool IsInputKey(Keys keyData)
		{
			switch (keyData)
			{
				case Keys.Up:
				case Keys.Down:
				case Keys.Left:
				case Keys.Right:
					return true;
			}
			return base.IsInputKey(keyData);
		}

		/// <summary>
		/// Up and Right raise the value by one, Down and Left lower it; the page keys move it by
		/// a tenth of the range.
		/// </summary>
		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);

			int page = Math.Max(1, (Maximum - Minimum) / 10);
			switch (e.KeyCode)
			{
				case Keys.Up:
				case Keys.Right:
					Value += 1;
					break;
				case Keys.Down:
				case Keys.Left:
					Value -= 1;
					break;
				case Keys.PageUp:
					Value += page;
					break;
				case Keys.PageDown:
					Value -= page;
					break;
			}
		}

		/// <summary>
		/// The skin bitmaps have a fixed size: unless AllowScaleCore is set, scaling the form
		/// moves the slider but keeps its size.
		/// </summary>
		protected override void ScaleControl(SizeF factor, BoundsSpecified specified)
		{
			base.ScaleControl(factor, allowScaleCore ? specified : specified & BoundsSpecified.Location);
		}
		#endregion

		#region Events raising
		protected virtual void OnValueChanged()
		{
			if (ValueChange != null)
				ValueChange(this, EventArgs.Empty);
		}

		protected virtual void OnPropertyChanged(SkinnedSliderProperty property)
		{
			if (PropertyChange != null)
				PropertyChange(this, property);
			Invalidate();
		}
		#endregion

		#region Properties
		/// <summary>
		/// The value, kept within Minimum..Maximum; a change moves the tracker and raises
		/// ValueChange.
		/// </summary>
		[Category("Skinned Slider Properties"), Description("Current Value of the slider"), DefaultValue(0), Localizable(true)]
		public virtual int Value
		{
			get { return sliderValue; }
			set
			{
				previousValue = sliderValue;
				sliderValue = Math.Max(min, Math.Min(max, value));
				if (previousValue != sliderValue)
				{
					trackerPos = GetPosition(sliderValue, -1);
					Invalidate();
					OnValueChanged();
				}
			}
		}

		/// <summary>
		/// The lowest value; it must stay below Maximum, and Value is raised to it.
		/// </summary>
		[Category("Skinned Slider Properties"), Description("Minimum value for the slider"), DefaultValue(0), Localizable(true)]
		public virtual int Minimum
		{
			get { return min; }
			set
			{
				if (min != value && value < max)
				{
					min = value;
					OnPropertyChanged(SkinnedSliderProperty.Minimum);
					Value = sliderValue;
					trackerPos = GetPosition(sliderValue, -1);
				}
			}
		}

		/// <summary>
		/// The highest value; it must stay above Minimum, and Value is lowered to it.
		/// </summary>
		[Category("Skinned Slider Properties"), Description("Maximum value for the slider"), DefaultValue(100), Localizable(true)]
		public virtual int Maximum
		{
			get { return max; }
			set
			{
				if (max != value && value > min)
				{
					max = value;
					OnPropertyChanged(SkinnedSliderProperty.Maximum);
					Value = sliderValue;
					trackerPos = GetPosition(sliderValue, -1);
				}
			}
		}

		/// <summary>
		/// The bitmap drawn as the slider's background
		/// </summary>
		[Category("Skinned Slider Properties"), Description("Background image of the slider"), DefaultValue(null), Localizable(true)]
		public Bitmap SliderBackground
		{
			get { return sliderBackground; }
			set
			{
				if (sliderBackground != value)
				{
					sliderBackground = value;
					OnPropertyChanged(SkinnedSliderProperty.SliderBackground);
				}
			}
		}

		/// <summary>
		/// The tracker images, one per DrawState; without a list of its own the slider uses its
		/// default tracker images.
		/// </summary>
		[Category("Skinned Slider Properties"), Description("Images of the tracker in the normal, hot, pressed and disabled states"), DefaultValue(null)]
		public ImageListEx TrackerImageList
		{
			get { return trackerImageListValue; }
			set
			{
				trackerImageListValue = value != null ? value : defaultTrackerImageList;
				trackerPos = GetPosition(sliderValue, -1);
				OnPropertyChanged(SkinnedSliderProperty.TrackerImageList);
			}
		}

		protected ImageListEx DefaultTrackerImageList
		{
			get { return defaultTrackerImageList; }
			set { defaultTrackerImageList = value; }
		}

		/// <summary>
		/// XPThemed draws the tracker from the Windows theme where themes are on
		/// </summary>
		[Category("Skinned Slider Properties"), Description("Standard or XP-themed drawing of the tracker"), DefaultValue(SliderStyle.Standard)]
		public SliderStyle Style
		{
			get { return style; }
			set
			{
				if (style != value)
				{
					style = value;
					OnPropertyChanged(SkinnedSliderProperty.Style);
				}
			}
		}

		[Browsable(false)]
		public bool XPThemed
		{
			get { return style == SliderStyle.XPThemed && WindowsAPI.IsWindowsXPThemeEnabled(); }
		}

		[Browsable(false)]
		public int XPThemedTrackerWidth
		{
			get { return xpThemedTrackDimension.Width; }
		}

		[Browsable(false)]
		public int XPThemedTrackerHeight
		{
			get { return xpThemedTrackDimension.Height; }
		}

		/// <summary>
		/// Lets the form's scaling resize the slider
		/// </summary>
		[Category("Skinned Slider Properties"), Description("Lets the form's scaling resize the slider"), DefaultValue(false)]
		public bool AllowScaleCore
		{
			get { return allowScaleCore; }
			set
			{
				if (allowScaleCore != value)
				{
					allowScaleCore = value;
					OnPropertyChanged(SkinnedSliderProperty.AllowScaleCore);
				}
			}
		}
		#endregion
	}
}
