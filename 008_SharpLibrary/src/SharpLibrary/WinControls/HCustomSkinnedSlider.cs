/*
 * Implements a horizontal skinned slider whose integer Value lives on a number line from
 * numLineMin to numLineMax, while the track shows only a window from min to max that moves to
 * follow the value. Setting Value clamps it to the number line and, when it leaves the window,
 * recenters the window around it. Dragging the tracker past either edge scrolls the window
 * relative to its bounds at press time, and releasing at an edge recenters it. GetValue and
 * GetPosition convert between pixels and values over the track width minus the tracker width, and
 * DrawTracker stores trackerRect for the mouse handlers' hit tests. The Float properties divide
 * the integers by FloatBias, so a bias of 10 turns Value 425 into FloatValue 42.5.
 */
using System;
using System.Drawing;

using System.Windows.Forms;
using System.ComponentModel;

using SharpLibrary.General;
using SharpLibrary.WinControls;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	[ToolboxItem(true)]	
	public class HCustomSkinnedSlider : SkinnedSlider
	{
		/// <summary>
		/// These two fields hold the window bounds captured at mouse down. Drag scrolling offsets
		/// from them, so the shift depends only on how far the pointer is past the edge, not on how
		/// many move events arrived.
		/// </summary>
		protected int curMax;
		protected int curMin;
		/// <summary>
		/// These are the outer number-line bounds in integer units. Minimum and Maximum are clamped
		/// into them and Value is limited to them.
		/// </summary>
		protected int numLineMin;
		protected int numLineMax = 100;
		/// <summary>
		/// Integer units per float unit; FloatBias keeps it at 1 or more.
		/// </summary>
		protected int fBias = 1;
		/// <summary>
		/// Window width in float units; Value and FloatRange use half of it times fBias as the
		/// window's half-width in integer units.
		/// </summary>
		protected double frange = 1;
		
		public HCustomSkinnedSlider()
		{
			InternalConstructor(null, null);
		}
		
		public HCustomSkinnedSlider(Bitmap backgroundImage, ImageListEx trackerImageList)
		{
			InternalConstructor(backgroundImage, trackerImageList);
		}
		
		/// <summary>
		/// When no tracker image list is given, the default horizontal tracker bitmap is loaded as
		/// an ImageListEx with 13 by 15 images, which DrawTracker indexes by draw state.
		/// </summary>
		private void InternalConstructor(Bitmap backgroundImage, ImageListEx trackerImageList)
		{
			this.SliderBackground = backgroundImage;
			this.TrackerImageList = trackerImageList;

			if (trackerImageList == null)
			{
				Bitmap bmp = ResourceUtil.LoadBitmapResource(
					typeof(SkinnedSlider), 
					"SharpLibrary.Resources.SkinnedSlider", 
					"HorizontalTracker");
				ImageListEx imgList = new ImageListEx(bmp, new Size(13, 15));
				this.TrackerImageList = imgList;
				DefaultTrackerImageList = imgList;
			}
		}

		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
		{
			// Only a width change moves the tracker. Its position is recomputed against the
			// incoming width before the base applies it, because ClientRectangle still has the old
			// size here.
			if (this.Width != width)
			{
				trackerPos = GetPosition(this.sliderValue, width);
			}
			
			base.SetBoundsCore (x, y, width, height, specified);
		}
		
		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged (e);

			if (this.Enabled)
			{
				drawState = DrawState.Normal;
			}
			else
			{
				drawState = DrawState.Disable;
			}
			Invalidate();
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated (e);
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown (e);
			
			if ( e.Button != MouseButtons.Left )
				return;

			// An empty or inverted number line disables interaction, matching the guard in Value.
			if ( this.numLineMax <= this.numLineMin )
				return;
			
			curMin = this.min;
			curMax = this.max;
			
			Capture = true;
			
			Rectangle trackRect = this.trackerRect;
			// A press off the tracker jumps the value to the pointer. A press on it records
			// offset, the distance from the pointer to the tracker centre, so dragging keeps the
			// grab point. For example, tracker left 40, width 13 and a press at 44 give offset 46
			// - 44 = 2.
			if ( !trackRect.Contains(new Point(e.X, e.Y)) )
			{
				this.Value = GetValue(e.X);
				trackerPos = e.X;
				offset = 0;
			}
			else
			{
				int trackerWidth = 0;
				if (this.XPThemed)
					trackerWidth = this.XPThemedTrackerWidth;
				else if (this.trackerImageListValue != null)
					trackerWidth = this.trackerImageListValue.ImageSize.Width;
				
				int offsetOrigin = trackRect.Left + trackerWidth/2;
				offset = offsetOrigin - e.X;
			}
			
			drawState = DrawState.Pressed;
			Invalidate();
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			bool bInvalidate = false;
			int _offset;
			
			Rectangle trackerRect = this.trackerRect;
			
			// Without a captured drag, hovering only toggles between the Hot and Normal states.
			if ( !Capture ) 
			{
				if (trackerRect.Contains( new Point(e.X, e.Y) )) 
				{
					drawState = DrawState.Hot;
				} 
				else 
				{
					drawState = DrawState.Normal;
				}
				bInvalidate = true;
			}
			
			if ( e.Button != MouseButtons.Left )
			{
				if (bInvalidate) 
				{
					Invalidate();
				}
				return;
			}

			if ( Capture )
			{
				Rectangle bounds = ClientRectangle;
				
				int trackerWidth = 0;
				if (this.XPThemed)
					trackerWidth = this.XPThemedTrackerWidth;
				else if (this.trackerImageListValue != null)
					trackerWidth = this.trackerImageListValue.ImageSize.Width;
				
				// Past the right edge, the window scrolls by the pixel overshoot scaled to window
				// units. For example, width 160 and tracker 13 give range 147; a 0..100 window
				// with 10 pixels of overshoot shifts by round(10 * 100 / 147) = 7, to 7..107,
				// subject to numLineMax.
				if ( e.X + offset >= bounds.Right - trackerWidth/2 )
				{
					_offset = e.X + offset - bounds.Right + trackerWidth/2;
					
					int range = ClientRectangle.Width - trackerWidth;
					// Bumping a zero range avoids dividing by zero when the control is exactly as
					// wide as the tracker.
					if ( range == 0 ) 
						range ++;
					
					// Maximum is set before Minimum because each setter rejects a value that would
					// cross the other bound, and the raised Minimum would otherwise exceed the old
					// max.
					this.Maximum = curMax + (int)Math.Round( _offset * (float)(curMax-curMin)/range  );
					this.Minimum = curMin + (int)Math.Round( _offset * (float)(curMax-curMin)/range  );
				}
				else if ( e.X + offset <= bounds.Left + trackerWidth/2 )
				{
					// The overshoot is negative here, so Minimum is lowered first for the same
					// crossing reason.
					_offset = e.X + offset - bounds.Left - trackerWidth/2;
					
					int range = ClientRectangle.Width - trackerWidth;
					if ( range == 0 ) 
						range ++;
					this.Minimum = curMin +  (int)Math.Round( _offset * (float)(curMax-curMin)/range  );
					this.Maximum = curMax +  (int)Math.Round( _offset * (float)(curMax-curMin)/range  );
				}
				else
				{
					// Back inside the track, the window returns to its drag-start bounds.
					this.Minimum = curMin;
					this.Maximum = curMax;
				}
				
				// The value is read from the tracker centre, which is the pointer plus the grab
				// offset, against the window just set.
				this.Value = GetValue(e.X + offset);
				trackerPos = e.X + offset;
				
				bInvalidate = true;
			}
			
			if (bInvalidate) 
				Invalidate();

			base.OnMouseMove (e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			if ( e.Button != MouseButtons.Left )
			{
				base.OnMouseUp (e);
				return;
			}
			
			Rectangle bounds = ClientRectangle;
			int trackerWidth = 0;
			if (this.XPThemed)
				trackerWidth = this.XPThemedTrackerWidth;
			else if (this.trackerImageListValue != null)
				trackerWidth = this.trackerImageListValue.ImageSize.Width;

			Capture = false;

			// Releasing at a window edge recenters the window on Value with its drag-start width.
			// Elsewhere, the value simply follows the tracker centre.
			int _value = GetValue(e.X + offset);

			if ( _value == max )
			{
				// For example, a drag-start width of 100 and Value 107 give Maximum 157 and
				// Minimum 57. If Maximum was capped at numLineMax, Minimum is pulled back so the
				// window keeps its width.
				this.Maximum = this.Value + (curMax-curMin)/2;
				this.Minimum = this.Value - (curMax-curMin)/2;
				
				if ( max == numLineMax )
				{
					this.Minimum = numLineMax - (curMax-curMin);
				}
				
				trackerPos = GetPosition(this.Value, -1);
			}
			else if ( _value == min )
			{
				this.Minimum = this.Value - (curMax-curMin)/2;
				this.Maximum = this.Value + (curMax-curMin)/2;
				
				if ( min == numLineMin )
				{
					this.Maximum = numLineMin + (curMax-curMin);
				}
				
				trackerPos = GetPosition(this.Value, -1);
			}
			else
			{
				this.Value = GetValue(e.X + offset);
				trackerPos = e.X + offset;
			}
			
			this.drawState = DrawState.Normal;
			Invalidate();
			
			base.OnMouseUp (e);
		}
		
		
		
		protected override void DrawTracker(Graphics g)
		{
			Rectangle bounds = ClientRectangle;
			// Because && binds tighter than ||, themed drawing needs no image list, while image
			// drawing needs an image at the current draw state index.
			if (trackerImageListValue != null && trackerImageListValue.Count > (int) this.drawState || this.XPThemed)
			{
				int width = this.XPThemed ? this.XPThemedTrackerWidth : this.trackerImageListValue.ImageSize.Width;
				int height = this.XPThemed ? this.XPThemedTrackerHeight : this.trackerImageListValue.ImageSize.Height;

				// trackerPos is the tracker centre. It is turned into a left edge clamped inside
				// the client area; for example, width 13 and trackerPos 3 give 3 - 6 < 0, so the
				// tracker sits at 0.
				int tpos = trackerPos;
				if (tpos + width/2 > bounds.Right)
				{
					tpos = bounds.Right - width;
				}
				else if (tpos - width/2 < 0)
				{

					tpos = 0;
				}
				else
				{
					tpos -= width/2;
					if (tpos + width > bounds.Right)
					{
						tpos = bounds.Right - width;
					}
				}

				// The tracker is centred vertically, and trackerRect is stored for the mouse
				// handlers' hit tests.
				Point point = new Point(tpos, bounds.Top+ (bounds.Height - height) / 2);
				trackerRect = new Rectangle(
					point.X, 
					point.Y, 
					width, 
					height
					);

				if (this.XPThemed)
					DrawXPThemedTracker(g, trackerRect, this.drawState);
				else
					this.trackerImageListValue.DrawImage(g, trackerRect, (int) this.drawState);
				
			}
		}
		
		
		protected override int GetValue(int position)
		{
			//Watch out division by 0
			int trackerWidth = 0;
			if (this.XPThemed)
				trackerWidth = this.XPThemedTrackerWidth;
			else if (this.trackerImageListValue != null)
				trackerWidth = this.trackerImageListValue.ImageSize.Width;

			float pos = position;
			// The position is clamped to the span the tracker centre can cover, half a tracker in
			// from each edge, then mapped linearly onto the window. For example, width 160,
			// tracker 13 and window 0..100 give (80 - 6.5) * 100 / 147 = 50 for position 80.
			if (position > ClientRectangle.Right - trackerWidth/2)
			{
				pos = this.ClientRectangle.Right - trackerWidth/2f;
			}
			else if (position < ClientRectangle.Left + trackerWidth/2)
			{
				pos = this.ClientRectangle.Left + trackerWidth/2f;
			}

			int range = ClientRectangle.Width - trackerWidth;
			if ( range == 0 ) 
				range++;
			
			float val = ((pos - trackerWidth/2f) *
				(max-min))/ (range) + min;

			return (int) Math.Round( val );
		}

		protected override int GetPosition(int _value, int targetWidth)
		{
			// A targetWidth of -1 means the current client width; SetBoundsCore passes the
			// incoming width instead.
			if (targetWidth == -1)
			{
				targetWidth = ClientRectangle.Width;
			}
			int trackerWidth = 0;
			if (this.XPThemed)
				trackerWidth = this.XPThemedTrackerWidth;
			else if (this.trackerImageListValue != null)
				trackerWidth = this.trackerImageListValue.ImageSize.Width;

			//Watch out division by 0
			float pos = _value - min;
			// This is the inverse of GetValue: the value's fraction of the window is spread over
			// the width minus the tracker, then shifted by half a tracker. For example, value 50
			// in 0..100 with width 160 and tracker 13 gives 0.5 * 147 + 6.5 = 80.
			float range = max - min;
			float ratio = pos/range;
			float cppr = targetWidth - trackerWidth;
			float ppc = trackerWidth;
			float offset = ppc / 2;

			return (int) Math.Round(ratio*cppr + offset);
		}

		protected override System.Drawing.Size DefaultSize
		{
			get
			{
				return new Size(160,16);
			}
		}

		[DefaultValue(100)]
		[Description("Maximum value for the slider")]
		[Category("Skinned Slider Properties")]
		[Localizable(true)]
		public override int Maximum
		{
			get
			{
				return this.max;
			}
			set
			{
				// A change is accepted only when it stays above min, and the result is capped at
				// numLineMax, so the stored max can be lower than requested.
				if (this.max != value && value > this.min) 
				{
					this.max = value;
					this.max = Math.Min(this.max, numLineMax);
					OnPropertyChanged(SkinnedSliderProperty.Maximum);
				}
			}
		}

		[Localizable(true)]
		[DefaultValue(0)]
		[Category("Skinned Slider Properties")]
		[Description("Minimum value for the slider")]
		public override int Minimum
		{
			get
			{
				return min;
			}
			set
			{
				// This mirrors Maximum: a change is accepted only below max, and the result is
				// floored at numLineMin.
				if (this.min != value && value < this.max)
				{
					min = value;
					min = Math.Max(min,this.numLineMin);
					OnPropertyChanged(SkinnedSliderProperty.Minimum);
				}
			}
		}

		[DefaultValue(0)]
		[Localizable(true)]
		[Description("NumberLine minimum value for the slider")]
		[Category("Custom Properties")]
		public int NumberLineMin
		{
			get
			{
				return numLineMin;
			}
		}

		[Description("NumberLine maximum value for the slider")]
		[Localizable(true)]
		[Category("Custom Properties")]
		[DefaultValue(100)]
		public int NumberLineMax
		{
			get
			{
				return numLineMax;
			}
		}

		[Category("Skinned Slider Properties")]
		[Localizable(true)]
		[Description("Current Value of the slider")]
		[DefaultValue(0)]
		public override int Value
		{
			get
			{
				return sliderValue;
			}
			set
			{
				//cancel if invalid NumberLine bounds
				if ( this.numLineMax <= this.numLineMin )
				{
					return;
				}
				
				// Half the window width in integer units; frange 1 with fBias 10 gives 5.
				int _radialRange = (int)Math.Round(0.5 * frange * fBias);
                		
				previousValue = sliderValue;
				//limit by NumberLine range
				if ( value > numLineMax )
				{
					value = numLineMax;
				}
				if ( value < numLineMin )
				{
					value = numLineMin;
				}
			
				//make sure nothing goes out-of-bounds
				int _max,_min;
                
				//update bounds to reflect new sliderValue
				if ( value > max ) 
				{
					// A value above the window moves the window to span the value plus or minus
					// the half-width. If that was capped at numLineMax, Minimum is lowered to keep
					// the full width. For example, numLineMax 100, half-width 5 and value 98 end
					// at 90..100.
					_max = value + _radialRange;
					_min = value - _radialRange;
					this.Maximum = _max; this.Minimum = _min;
					
					if ( max == numLineMax ) 
					{
						this.Minimum = numLineMax - 2 * _radialRange;
					}
				} 
				else if ( value < min ) 
				{
					// A value below the window gets the same move, with Minimum set first so it
					// stays below max, and the window is pinned to numLineMin.
					_max = value + _radialRange;
					_min = value - _radialRange;
                    			
					this.Minimum = _min; this.Maximum = _max;
                    			
					if ( min == numLineMin ) 
					{
						this.Maximum = numLineMin + 2 * _radialRange;
					}
                           
				}
                
				//update value
				if ( value > max ) 
				{
					// The value is clamped into the window, since the setters above may have
					// rejected or capped the new bounds.
					this.sliderValue = max;
					
				} 
				else if ( value < min ) 
				{
					this.sliderValue = min;
					
				} 
				else 
				{
					this.sliderValue = value;
					
				}
				
				//update tracker
				if ( previousValue != sliderValue ) 
				{
					// The tracker position, repaint and ValueChanged happen only on a real change.
					trackerPos = GetPosition(sliderValue, -1);
					
					Invalidate();
					
					OnValueChanged();
				}
			}
		}

		[DefaultValue(1)]
		[Localizable(true)]
		[Description("TimeLine floating point bias")]
		[Category("Custom Properties")]
		public int FloatBias
		{
			get
			{
				return fBias;
			}
			set
			{
				if ( value < 1 ) { value = 1; }
				
				int _max, _min;
				
				// The number line, window and value are all scaled by the new bias over the old
				// one, so the float values stay put. For example, going from bias 1 to 10 turns
				// numLineMax 100 into 1000 and Value 42 into 420.
				double ratio = (double) value / (double) fBias;
				numLineMax = (int) Math.Round(numLineMax * ratio);
				numLineMin = (int) Math.Round(numLineMin * ratio);

				_max = (int) Math.Round(max * ratio); 
				_min = (int) Math.Round(min * ratio);

				//keep bounds valid
				if ( numLineMin >= numLineMax ) { numLineMin = numLineMax -1; }
				if ( _min >= _max ) { _min = _max-1; }

				this.Maximum = _max;
				this.Minimum = _min;
				this.Value = (int) Math.Round(sliderValue * ratio);
				// fBias is stored last, so the ratio and the Value call above still see the old
				// bias.
				fBias = value;
				
			}
		}

		[Localizable(true)]
		[Category("Custom Properties")]
		[Description("Float Value")]
		public double FloatValue
		{
			get
			{
				return ((double) Value / (double) fBias);
			}
			set
			{
				int x;
				int oldval = sliderValue;
					
				// The float is rounded to integer units and passed through Value for clamping.
				Value = (int) Math.Round(value * fBias);
				// If the integer value did not change, as when rounding lands on the same unit,
				// the tracker may still sit at a dragged pixel, so it is snapped to the value's
				// position.
				if ( oldval == sliderValue )
				{
					x = GetPosition(oldval, -1);
					if ( trackerPos != x )
					{
						trackerPos = x;
						Invalidate();
					}
				}
			}
		}
		[Category("Custom Properties")]
		[Description("Float NumberLine Min")]
		[Localizable(true)]
		public double FloatMin
		{
			get
			{
				return ((double) numLineMin/(double) fBias);
			}
			set
			{
				// Only the number-line bound is stored; the window and Value are not adjusted
				// here.
				numLineMin = (int) Math.Round(value * fBias);
			}
		}

		[Category("Custom Properties")]
		[Description("Float Value Range")]
		[DefaultValue(1)]
		[Localizable(true)]
		public double FloatRange
		{
			get
			{
				return frange;
			}
			set
			{
				if ( this.numLineMax <= this.numLineMin )
				{
					return;
				}
				// The window is centred on the current value with this half-width and pinned to
				// whichever number-line end it reaches. For example, value 420, range 2 and bias
				// 10 give 410..430.
				int _radialUnits = (int) Math.Round(value * .5 * fBias);
				
				this.Minimum = sliderValue - _radialUnits;
				if ( min == numLineMin )
				{
					this.Maximum = numLineMin + 2 * _radialUnits;
				}
				else
				{
					this.Maximum = sliderValue + _radialUnits;
					if ( max == numLineMax )
					{
						this.Minimum = numLineMax - 2 * _radialUnits;
						
					}
				}
				// frange is stored so later Value changes recenter the window with the same width.
				frange = value;
				trackerPos = GetPosition(sliderValue, -1);
				Invalidate();
			}
		}


		[Description("Float NumberLine Max")]
		[Category("Custom Properties")]
		[Localizable(true)]
		public double FloatMax
		{
			get
			{
				return ((double) numLineMax/(double) fBias);
			}
			set
			{
				// As with FloatMin, only the bound is stored.
				numLineMax = (int) Math.Round(value * fBias);
			}
		}

		
		public void ResizeSkinnedSlider()
		{
			Image bg = this.SliderBackground;
			
			if ( bg == null )
				return;
			else 
			{
				Rectangle bounds = this.Bounds;
				// The control keeps its position and width and takes the background image's
				// height.
				this.Bounds = new Rectangle(bounds.Left, bounds.Top, bounds.Width, bg.Height);
				
			}
			
		}

        		/// <summary>
		/// 主题样式化的画法
		/// 使用SharpLibrary.Win32.UxTheme类来画
		/// </summary>
		private void DrawXPThemedTracker(Graphics g, Rectangle trackerRect, DrawState drawState)
		{
			//取得hTheme句柄
			if (this.hTheme == IntPtr.Zero)
			{
            		// The theme handle for the trackbar class is opened once and kept in hTheme;
            		// if opening fails, the tracker is not drawn.
            		if ((this.hTheme = UxTheme.OpenThemeData(this.Handle, "TRACKBAR")) == IntPtr.Zero)
            		{
                    			return;
				}
			}
			UxTheme.DrawTrackBackThumb(this.hTheme, 
									g,
									trackerRect,
									Orientation.Horizontal,
									drawState);

		}

		}
	}
