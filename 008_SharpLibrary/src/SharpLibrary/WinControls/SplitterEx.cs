/*
 * Extends the WinForms Splitter with a painted gradient face, an optional dotted grip in its
 * middle, click-to-toggle between the two ends of its travel, and cursors chosen by where the
 * pointer sits. Orientation comes from Dock: Left or Right counts as vertical and anything else as
 * horizontal, and every paint, click and cursor branch splits on that. A click in one half sends
 * the splitter to the end tied to that half, or back to the remembered lastPosition if it is
 * already there; OnVerticalSplitterMoved and OnHorizontalSplitterMoved record that position before
 * moving. Cursors come from a static array filled once from embedded resources, and property
 * setters route through OnPropertyChanged, which raises PropertyChange and repaints.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using System.ComponentModel;

using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
	public class SplitterEx : Splitter
	{
		/// <summary>
		/// Thickness of the splitter in pixels, used for Width in the constructor and for the short
		/// side in DefaultSize, and also the smallest thickness at which the grip is drawn.
		/// </summary>
		private const int GRIPPER_HEIGHT = 7;
		/// <summary>
		/// Minimum length along the splitter, in pixels, for the nine-dot grip to be drawn; shorter
		/// splitters get only the gradient.
		/// </summary>
		private const int GRIPPER_WIDTH = 115;		
		
		// Colors
		private Color gripperStartGradient = Color.Empty;
		/// <summary>
		/// For both gradient fields, Empty means not yet resolved: the draw methods fill them from
		/// ColorUtil on first paint, and OnSystemColorsChanged clears them so the next paint picks
		/// up new system colors.
		/// </summary>
		private Color gripperEndGradient = Color.Empty;

		/// <summary>
		/// Colors of the three layers of each grip dot: a 2x2 top square, a 2x2 bottom square
		/// offset one pixel down and right, and a 1x1 middle pixel where they overlap.
		/// </summary>
		private Color topSquareColor = Color.FromArgb(40, 51, 71);
		private Color middleSquareColor = Color.FromArgb(97, 116, 152);
		private Color bottomSquareColor = Color.FromArgb(249, 249, 251);

		// Event handling
		private SplitterExPropertyChangedEventHandler exPropertyChangedHandler;

		// Misc
		private int lastPosition;
		/// <summary>
		/// Shared by all instances, indexed by the integer value of CursorNames, and filled once by
		/// the static constructor.
		/// </summary>
		private static Cursor[] cursors;
		
		/// <summary>
		/// Both flags default to true, matching their DefaultValue attributes; changing either
		/// through its property raises PropertyChange and repaints.
		/// </summary>
		private bool useCustomCursors = true;
		private bool drawGripper = true;

		/// <summary>
		/// Raised when a property on the SplitterEx control has changed
		/// </summary>
		[Category("SplitterEx Events"), Description("Raised when a property on the SplitterEx control has changed")]
		public event SplitterExPropertyChangedEventHandler PropertyChange
		{
			// Lock-free subscribe: take a snapshot of the current delegate, build the combined
			// one, and store it only if the field still holds the snapshot; if another thread
			// changed it meanwhile, CompareExchange returns a different value and the loop retries
			// with the fresh delegate.
			add
			{
				SplitterExPropertyChangedEventHandler handler;
				SplitterExPropertyChangedEventHandler newHandler;
				
				do
				{
					handler = exPropertyChangedHandler;
					newHandler = (SplitterExPropertyChangedEventHandler) Delegate.Combine(handler, value);
					
				}while(System.Threading.Interlocked.CompareExchange(ref exPropertyChangedHandler, newHandler, handler) != handler);
			}
			
			// Same retry loop as add, using Delegate.Remove; removing a handler that was never
			// added leaves the list as it was.
			remove
			{
				SplitterExPropertyChangedEventHandler handler;
				SplitterExPropertyChangedEventHandler newHandler;
				
				do
				{
					handler = exPropertyChangedHandler;
					newHandler = (SplitterExPropertyChangedEventHandler) Delegate.Remove(handler, value);
					
				}while(System.Threading.Interlocked.CompareExchange(ref exPropertyChangedHandler, newHandler, handler) != handler);
				
			}
		}
		
		
		/// <summary>
		/// Runs once before the type is first used and loads the cursor files embedded under the
		/// name pattern SharpLibrary.Resources.&lt;member name&gt;.cur, one per CursorNames member
		/// from ExpandLeftSpl to MoveDown.
		/// </summary>
		static SplitterEx()
		{
			//cursor loading
			cursors = new Cursor[12];
			Assembly asm =   Assembly.GetAssembly( Type.GetType("SharpLibrary.WinControls.SplitterEx") );
			
			// Each member's integer value is its slot in the array, so the members in this range
			// have to be contiguous and fit the twelve slots.
			for( CursorNames i = CursorNames.ExpandLeftSpl; i <= CursorNames.MoveDown; i++ )
			{
				Stream stream = asm.GetManifestResourceStream("SharpLibrary.Resources." + i.ToString() + ".cur");
				cursors[(int)i] = new Cursor( stream );
			}
		}

		/// <summary>
		/// UserPaint with AllPaintingInWmPaint and OptimizedDoubleBuffer lets OnPaint draw the
		/// whole face in one buffered pass, and ResizeRedraw repaints on every resize so the
		/// centered grip follows the new size.
		/// </summary>
		public SplitterEx()
		{
			// Have to set this style. Else AllPaintInWmPaint won't work
			this.SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | 
				ControlStyles.SupportsTransparentBackColor | 
				ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);

			// When docked left or right this is the thickness; when docked top or bottom, docking
			// sets Width itself.
			this.Width = GRIPPER_HEIGHT;			
		}

		protected override void OnPaint(PaintEventArgs pe)
		{
			// Base painting runs first so the gripper is drawn on top of it.
			base.OnPaint(pe);
			this.DrawSplitter(pe.Graphics);

		}
		
		/// <summary>
		/// Toggles the splitter between its two ends of travel. The near end is MinSize; the far
		/// end is the parent's client extent minus MinExtra minus the splitter's own thickness, for
		/// example 800 - 25 - 7 = 768. Clicking the half tied to an end sends the splitter there,
		/// or back to lastPosition if it already sits at that end.
		/// </summary>
		protected override void OnClick(EventArgs e)
		{
			if(!this.useCustomCursors)
				return;

			
			// Click arguments carry no coordinates, so the pointer is read in screen coordinates
			// and converted to client coordinates.
			Point clientLocation = this.PointToClient(Control.MousePosition);

			// Vertical: the upper half targets MinSize and the lower half the far end.
			if(IsVertical)
			{
				if(clientLocation.Y < this.Height / 2)
				{
					if(this.SplitPosition == this.MinSize)
					{
						base.OnSplitterMoved(
							new SplitterEventArgs(
								this.lastPosition, 0, 
								this.lastPosition, 0
								)
							);
					}					
					else
					{
						this.OnVerticalSplitterMoved(this.MinSize, 
							this.Parent.ClientSize.Width - this.MinExtra - this.Width);
					}
				}
				else
				{
					if(this.SplitPosition == 
						this.Parent.ClientSize.Width - this.MinExtra - this.Width)
					{
						base.OnSplitterMoved(
							new SplitterEventArgs(
								this.lastPosition, 0, 
								this.lastPosition, 0
								)
							);
					}					
					else
					{
						this.OnVerticalSplitterMoved(
							this.Parent.ClientSize.Width - this.MinExtra - this.Width, this.MinSize);
					}
				}
			}
			else
			{
				// Horizontal: the left half targets the far end and the right half MinSize.
				if(clientLocation.X < this.Width / 2)
				{
					if(this.SplitPosition == 
						this.Parent.ClientSize.Height - this.MinExtra - this.Height)
					{
						base.OnSplitterMoved(
							new SplitterEventArgs(
								0, this.lastPosition, 
								0, this.lastPosition
								)
							);
					}					
					else
					{
						this.OnHorizontalSplitterMoved(
							this.Parent.ClientSize.Height - this.MinExtra - this.Height, this.MinSize);

					}
				}
				else
				{
					if(this.SplitPosition == this.MinSize)
					{
						base.OnSplitterMoved(
							new SplitterEventArgs(
								0, this.lastPosition, 
								0, this.lastPosition
								)
							);
					}					
					else
					{
						this.OnHorizontalSplitterMoved(this.MinSize, 
							this.Parent.ClientSize.Height - this.MinExtra - this.Height);
					}
				}

			}
		}
		
		protected override void OnMouseMove(MouseEventArgs e)
		{
			// The cursor is chosen before the base handler runs; with custom cursors off, cursor
			// handling is left to the base Splitter.
			if(this.useCustomCursors)
				this.ProcessMouseMove(e);
			
			base.OnMouseMove(e);

		}

		protected override void OnSystemColorsChanged(EventArgs e)
		{
			// Resetting the cached colors to Empty makes the next paint fetch them again from
			// ColorUtil.
			this.gripperStartGradient = Color.Empty;
			this.gripperEndGradient = Color.Empty;
			
			base.OnSystemColorsChanged (e);
		}

		protected virtual void OnPropertyChanged(SplitterExProperty property)
		{
			// Handlers run synchronously before the repaint is requested.
			if(this.exPropertyChangedHandler != null)
				this.exPropertyChangedHandler(this, property);

			// Initiate a repaint
			this.Invalidate();
		}

		#region Properties
		private	bool IsVertical
		{
			get
			{
				// Only Left and Right docking count as vertical; Top, Bottom, Fill and None all
				// take the horizontal paths.
				return (this.Dock == DockStyle.Left || this.Dock == DockStyle.Right);
			}
		}

		
		protected override Size DefaultSize 
		{
			get
			{ 
				// The long side defaults to 150 pixels and the short side to the 7-pixel
				// thickness, swapped by orientation.
				if(IsVertical)					
					return new Size(GRIPPER_HEIGHT, 150);
				else
					return new Size(150, GRIPPER_HEIGHT); 
			}
		}



		[Category("SplitterEx"), DefaultValue(true), Description("Determines whether to use orientation and position based cursors"), Localizable(true)]
		public bool UseCustomCursors
		{
			get
			{
				return this.useCustomCursors;
			}

			set
			{
				// Assigning the current value does nothing: no event and no repaint.
				if(this.useCustomCursors != value)
				{
					this.useCustomCursors = value;
					this.OnPropertyChanged(SplitterExProperty.UseCustomCursors);
				}
			}
		}

		[Category("SplitterEx"), DefaultValue(true), Description("An Office 2003 like gripper is is drawn in the middle of the splitter"), Localizable(true)]
		public bool DrawGripper
		{
			get
			{
				return this.drawGripper;
			}

			set
			{
				if(this.drawGripper != value)
				{
					this.drawGripper = value;
					this.OnPropertyChanged(SplitterExProperty.DrawGripper);
				}
			}
		}


		#endregion

		#region Rendering
		private void DrawSplitter( Graphics g )
		{
			// With DrawGripper off nothing is drawn beyond the base painting, the gradient
			// included.
			if(!this.drawGripper)
				return;
			
			if(IsVertical)			
				this.DrawVerticalGripper(g);
			else
				this.DrawHorizontalGripper(g);
			
		}

		
		
		
		
		/// <summary>
		/// Fills the face with a left-to-right gradient, then, if the splitter is at least 7 wide
		/// and 115 tall, draws nine dots in a column around the vertical middle.
		/// </summary>
		private void DrawVerticalGripper( Graphics g )
		{
			Rectangle r = new Rectangle(0, 0, this.Width, this.Height);

			// Create defaults if necessary
			if(this.gripperStartGradient == Color.Empty)
				this.gripperStartGradient = ColorUtil.GripperBarGradientStartColor;

			if(this.gripperEndGradient == Color.Empty)
				this.gripperEndGradient = ColorUtil.GripperBarGradientEndColor;

			// Fill base
			using(LinearGradientBrush linBrush = new LinearGradientBrush(
					  new Rectangle(r.X, r.Y - 1, r.Width, r.Height), this.gripperStartGradient, this.gripperEndGradient, 
				      LinearGradientMode.Horizontal))
			{
				g.FillRectangle(linBrush, r);
			}


			
			// Now for some tic tac toe
			if(this.Width < GRIPPER_HEIGHT || this.Height < GRIPPER_WIDTH)
				return;


			// Example: Width 7 gives left = 1, and Height 300 gives top = 132; nine dots 4 pixels
			// apart then cover rows 132 through 166 around the middle row 150.
			int left = (this.Width - 7) / 2 + 1;
			int top = r.Top + (r.Height / 2) - 18;
			
			using(Brush topSquareBrush = new SolidBrush(this.topSquareColor))
			{
				using(Brush middleBrush = new SolidBrush(this.middleSquareColor))
				{
					using(Brush bottomBrush = new SolidBrush(this.bottomSquareColor))
					{
						// First tic
						Rectangle topSquare = new Rectangle(new Point(left, top), new Size(2,2));
						Rectangle middleSquare = new Rectangle(new Point(left + 1, top + 1), new Size(1,1));
						Rectangle bottomSquare = new Rectangle(new Point(left + 1, top + 1), new Size(2,2));

						for(int i = 0; i < 9; i++)
						{
							// Fill order matters: the bottom square covers the top square's
							// lower-right pixel, and the middle pixel is painted last on that
							// shared pixel, so each dot shows three top-colored pixels, one middle
							// pixel and three bottom-colored pixels.
							g.FillRectangle(topSquareBrush, topSquare);
							g.FillRectangle(bottomBrush, bottomSquare);
							g.FillRectangle(middleBrush, middleSquare);

							// Move down 4 points
							topSquare.Offset(0, 4);
							middleSquare.Offset(0, 4);
							bottomSquare.Offset(0, 4);
						}
					}
				}
			}			
		}

		
		
		
		/// <summary>
		/// The vertical grip turned on its side: a top-to-bottom gradient, and nine dots in a row
		/// when the splitter is at least 115 wide and 7 tall.
		/// </summary>
		private void DrawHorizontalGripper( Graphics g )
		{
			Rectangle r = new Rectangle(0, 0, this.Width, this.Height);

			// Create defaults if necessary
			if(this.gripperStartGradient == Color.Empty)
				this.gripperStartGradient = ColorUtil.GripperBarGradientStartColor;

			if(this.gripperEndGradient == Color.Empty)
				this.gripperEndGradient = ColorUtil.GripperBarGradientEndColor;

			// Fill base
			using(LinearGradientBrush linBrush = new LinearGradientBrush(
					  new Point(r.X, r.Y - 1), new Point(r.X, r.Bottom), this.gripperStartGradient, this.gripperEndGradient))
			{
				g.FillRectangle(linBrush, r);
			}

		
			// Now for some tic tac toe
			if(this.Width < GRIPPER_WIDTH || this.Height < GRIPPER_HEIGHT)
				return;


			// Example: Width 300 and Height 7 give left = 132 and top = 1, so the dots run right
			// from 18 pixels left of the middle.
			int left = r.Left + (r.Width / 2) - 18;
			int top = (this.Height - GRIPPER_HEIGHT) / 2 + 1;
			
			using(Brush topSquareBrush = new SolidBrush(this.topSquareColor))
			{
				using(Brush middleBrush = new SolidBrush(this.middleSquareColor))
				{
					using(Brush bottomBrush = new SolidBrush(this.bottomSquareColor))
					{
						// First tic
						Rectangle topSquare = new Rectangle(new Point(left, top), new Size(2,2));
						Rectangle middleSquare = new Rectangle(new Point(left + 1, top + 1), new Size(1,1));
						Rectangle bottomSquare = new Rectangle(new Point(left + 1, top + 1), new Size(2,2));
				
						for(int i = 0; i < 9; i++)
						{
							g.FillRectangle(topSquareBrush, topSquare);
							g.FillRectangle(bottomBrush, bottomSquare);
							g.FillRectangle(middleBrush, middleSquare);
	
							// Move right 4 points
							topSquare.Offset(4, 0);
							middleSquare.Offset(4, 0);
							bottomSquare.Offset(4, 0);
						}
					}
				}
			}
		}


		#endregion
		#region Logic
		
		/// <summary>
		/// Uses the same half and end tests as OnClick: in each half the cursor depends on whether
		/// the splitter sits at MinSize, at the far end, or anywhere else.
		/// </summary>
		private void ProcessMouseMove(MouseEventArgs e)
		{
			// We need to apply some logic according to the clicked position - top / bottom for eg.

			if(this.IsVertical)
			{
				// The shift halves the height, the same as dividing by 2 for these non-negative
				// sizes. When Parent is null the far-end test is skipped, so only the MinSize
				// cursor or the drag cursor can be chosen.
				if(e.Y < this.Height >> 1)
				{
					// Upper half
					if(this.SplitPosition == this.MinSize)
						this.Cursor = cursors[(int)CursorNames.ExpandDownSpl];
					
					else if(this.Parent != null && this.SplitPosition == this.Parent.ClientSize.Width - this.MinExtra - this.Width)
						this.Cursor = cursors[(int)CursorNames.MoveLeft];

					else
						this.Cursor = cursors[(int)CursorNames.DragLeft];
					
				}
				else
				{
					
					// Lower half
					if(this.SplitPosition == this.MinSize)
						this.Cursor = cursors[(int)CursorNames.ExpandUpSpl];

					else if(this.Parent != null && this.SplitPosition == this.Parent.ClientSize.Width - this.MinExtra - this.Width)
						this.Cursor = cursors[(int)CursorNames.MoveRight];
					
					else
						this.Cursor = cursors[(int)CursorNames.DragRight];
				}
			}
			else
			{
				if(e.X < this.Width >> 1)
				{
					// Left half
					if(this.SplitPosition == this.MinSize)
						this.Cursor = cursors[(int)CursorNames.ExpandLeftSpl];

					else if(this.Parent != null && this.SplitPosition == this.Parent.ClientSize.Height - this.MinExtra - this.Height)
						this.Cursor = cursors[(int)CursorNames.MoveDown];

					else
						this.Cursor = cursors[(int)CursorNames.DragDown];
					
				}
				else
				{
					
					// Right half
					if(this.SplitPosition == this.MinSize)
						this.Cursor = cursors[(int)CursorNames.ExpandRightSpl];

					else if(this.Parent != null && this.SplitPosition == this.Parent.ClientSize.Height - this.MinExtra - this.Height)
						this.Cursor = cursors[(int)CursorNames.MoveUp];

					else
						this.Cursor = cursors[(int)CursorNames.DragUp];
				}
			}
		}

		
		
		
		/// <summary>
		/// The OnSplitterMoved does not seem to report the lastPosition value. So we need to manually keep track
		/// of it to allow "toggle" operation. 
		/// 
		/// NOTE: The splitter will always attempt to retain the lastPosition value if the state has more than once
		/// been toggled. So if the splitter is at X1 and it is toggled, the new lastPosition will always be set to X1
		/// </summary>
		private void OnHorizontalSplitterMoved(int newSize, int extremeSize)
		{
			// The position is remembered unless the splitter sits at extremeSize, the opposite
			// end, so jumping from one end straight to the other keeps the earlier middle
			// position.
			if(this.SplitPosition != extremeSize)
				this.lastPosition = this.SplitPosition;

			// The target is passed as both the position and the split coordinates; the horizontal
			// case uses y and leaves x at 0.
			base.OnSplitterMoved(
				new SplitterEventArgs(
				0, newSize, 
				0, newSize
				)
				);
		}

		private void OnVerticalSplitterMoved(int newSize, int extremeSize)
		{
			// Example: from 200, collapsing to MinSize 25 with extremeSize 768 stores 200; a
			// lower-half click then sends it to 768 with extremeSize 25, which equals the current
			// position, so 200 is kept for a later restore.
			if(this.SplitPosition != extremeSize)
				this.lastPosition = this.SplitPosition;
			
			// The vertical case uses x and leaves y at 0.
			base.OnSplitterMoved(
				new SplitterEventArgs(
				newSize, 0, 
				newSize, 0
				)
				);
		}
        #endregion
	}
}
