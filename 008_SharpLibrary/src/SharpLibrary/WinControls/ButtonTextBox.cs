/*
 * Hosts a collection of ButtonEx controls inside a text box, stacking left-aligned buttons from
 * the left edge and right-aligned ones from the right edge. Inserts, removes and clears on the
 * collection, alignment changes on a button, resizes, handle creation and the layout setters all
 * lead to LayoutButtons. LayoutButtons sets the edit control's text margins through EM_SETMARGINS
 * so text stays clear of the buttons, then sizes and places each button. Layout does nothing until
 * a window handle exists, so OnHandleCreated runs the first pass. Setters lay out first and then
 * raise ButtonTextBoxPropertyChange.
 */
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using SharpLibrary.Collections;
using SharpLibrary.WinControls;
using System;



using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	public class ButtonTextBox : TextBoxEx
	{
		/// <summary>
		/// Defaults for the width of each button, the gap between and around buttons, and the
		/// vertical inset that sets button height and top offset.
		/// </summary>
		private const int DEFAULT_BUTTON_WIDTH = 14;
		private const int DEFAULT_BUTTON_MARGIN = 2;
		private const int DEFAULT_BUTTON_TOP_MARGIN = 2;


		#region Fields

		private int buttonsWidth = DEFAULT_BUTTON_WIDTH;
		private int buttonsMargin = DEFAULT_BUTTON_MARGIN;
		private int buttonsTopMargin = DEFAULT_BUTTON_TOP_MARGIN;
		private bool drawButtonsBorder = true;
		
	   /// <summary>
	   /// Children are added to Controls lazily during layout, not when inserted, since layout
	   /// needs a handle.
	   /// </summary>
	   private ButtonExCollection buttons = new ButtonExCollection();
		#endregion //Fields

		#region Events

		
		[
		Category("ButtonTextBox Events" ), 
		Description("Raised when a property on the ButtonTextBox has changed" )
		]
		public event ButtonTextBoxPropertyChangedEventHandler ButtonTextBoxPropertyChange;
		
		#endregion //Events

			#region Constructor

		/// <summary>
		/// Initializes a new instance of the ButtonTextBox class.
		/// </summary>
		public ButtonTextBox( ):base()
		{
			this.buttons.InsertComplete += new CollectionBaseExChangedEventHandler(this.OnButtonInsertComplete);
			this.buttons.RemoveComplete += new CollectionBaseExChangedEventHandler(this.OnButtonRemoveComplete);
			this.buttons.ClearComplete += new CollectionBaseExClearEventHandler(this.OnButtonClearComplete);
			this.buttons.InsertComplete += new CollectionBaseExChangedEventHandler(this.OnButtonInsertComplete);
			this.buttons.RemoveComplete += new CollectionBaseExChangedEventHandler(this.OnButtonRemoveComplete);
			this.buttons.ClearComplete += new CollectionBaseExClearEventHandler(this.OnButtonClearComplete);
		}
		
		#endregion //Constructor

		#region Destroy

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				this.buttons.InsertComplete -= new CollectionBaseExChangedEventHandler(this.OnButtonInsertComplete);
				this.buttons.RemoveComplete -= new CollectionBaseExChangedEventHandler(this.OnButtonRemoveComplete);
				this.buttons.ClearComplete -= new CollectionBaseExClearEventHandler(this.OnButtonClearComplete);
				this.buttons.InsertComplete -= new CollectionBaseExChangedEventHandler(this.OnButtonInsertComplete);
				this.buttons.RemoveComplete -= new CollectionBaseExChangedEventHandler(this.OnButtonRemoveComplete);
				this.buttons.ClearComplete -= new CollectionBaseExClearEventHandler(this.OnButtonClearComplete);
			}
			base.Dispose (disposing);
		}

		#endregion //Destroy

		#region Base Class Overrides

		/// <summary>
		/// The first layout happens here because LayoutButtons returns early while IsHandleCreated
		/// is false.
		/// </summary>
		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated (e);
			this.LayoutButtons( );
		}

		/// <summary>
		/// Button positions depend on Width and button heights on Height, so every bounds change
		/// triggers a full relayout.
		/// </summary>
		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
		{
			base.SetBoundsCore (x, y, width, height, specified);
			this.LayoutButtons();
		}

		#endregion //Base Class Overrides

		#region Event Invocation

		/// <summary>
		/// Called after the new value is stored and laid out, so handlers see the final state.
		/// </summary>
		protected virtual void OnPropertyChanged( ButtonTextBoxProperty property )
		{
			if ( this.ButtonTextBoxPropertyChange != null )
				this.ButtonTextBoxPropertyChange( this, property );
		}

		#endregion //Event Invocation

		#region Public Properties

		[
		DefaultValue( DEFAULT_BUTTON_TOP_MARGIN ),
			Category( "ButtonTextBox Properties" ),
			Localizable( true ), 
			Description( "The margin between the buttons and the edge of the TextBox" )
		]
		public int ButtonsTopMargin
		{
			// Only 1 or 2 are accepted as the margin.
			get
			{
				return this.buttonsTopMargin;
			}
			// Values other than 1 or 2 are silently ignored, leaving the old value; 2 gives
			// buttons a one-pixel top offset and 1 gives none.
			set
			{
				if ( this.buttonsTopMargin != value )
				{
					if ( 1 == value || 2 == value )
					{
						this.buttonsTopMargin = value;

						this.LayoutButtons( );

						this.OnPropertyChanged( ButtonTextBoxProperty.ButtonsTopMargin );
					}
				}
			}
		}

	
		
		[
		Category( "ButtonTextBox Properties" ),
		DefaultValue( true ),
			Localizable( true ), 
			Description( "Allows to enable/disable drawing of the border in the buttons" )
		]		
		public bool DrawButtonsBorder
		{
			get
			{
				return this.drawButtonsBorder;
			}
			// Only buttons already in the collection are updated by SetDrawButtonBorder.
			set
			{
				if ( this.drawButtonsBorder != value )
				{
					this.drawButtonsBorder = value;

					this.SetDrawButtonBorder( );

					this.OnPropertyChanged( ButtonTextBoxProperty.DrawButtonsBorder );
				}
			}
		}

		[
		Category( "ButtonTextBox Properties" ),
		Description( "Margin between buttons" ),
		DefaultValue( DEFAULT_BUTTON_MARGIN ),
		Localizable( true )
		]
		public int ButtonsMargin
		{
			get
			{
				return this.buttonsMargin;
			}
			// Negative or unchanged values are ignored, so no relayout or event occurs.
			set
			{
				if ( this.buttonsMargin != value && value >= 0 )
				{
					this.buttonsMargin = value;
				
					this.LayoutButtons( );

					this.OnPropertyChanged( ButtonTextBoxProperty.ButtonsMargin );

				}
			}
		}
		#region ButtonsWidth

		[ Category( "ButtonTextBox Properties" ),
		DefaultValue( DEFAULT_BUTTON_WIDTH ),
			Localizable( true ), 
			Description( "The width of the buttons hosted inside the text box control" ) ]
		public int ButtonsWidth
		{
			get
			{
				return buttonsWidth;
			}
			// Zero is accepted; negative or unchanged values are ignored.
			set
			{
				if ( this.buttonsWidth != value && value >= 0 )
				{
					this.buttonsWidth = value;
				
					this.LayoutButtons( );

					this.OnPropertyChanged( ButtonTextBoxProperty.ButtonsWidth );
				}
			}
		}

		#endregion //ButtonsWidth

		[ 
		DesignerSerializationVisibility( DesignerSerializationVisibility.Content ),
		Description( "The collection of buttons on the ButtonTextBox" ),
			Category( "ButtonTextBox Properties" ),
			Localizable( true )
		]
		public ButtonExCollection Buttons
		{
			get
			{
				return this.buttons;
			}
		}


		#endregion //Public Properties



		#region Private/Internal Methods

		/// <summary>
		/// Margins reserve room for each button plus one gap per button plus one outer gap. With
		/// two left buttons at width 14 and margin 2: 2*14 + 2*2 + 2 = 34 pixels.
		/// </summary>
		private void SetMargins( )
		{
			int left = this.GetLeftButtonsCount( );
			int right = this.GetRightButtonsCount( );

			int leftMargin = left * this.buttonsWidth + left * this.buttonsMargin + this.buttonsMargin;
			int rightMargin = right * this.buttonsWidth + right * this.buttonsMargin + this.buttonsMargin;

			// MAKELONG puts the left margin in the low word and the right margin in the high word;
			// both EC flags make the edit control apply both.
			WindowsAPI.SendMessage( this.Handle, WindowsAPI.EM_SETMARGINS, WindowsAPI.EC_LEFTMARGIN | WindowsAPI.EC_RIGHTMARGIN, WindowsAPI.MAKELONG( leftMargin, rightMargin ) );
		}

		private int GetLeftButtonsCount( )
		{
			int count = 0;

			for ( int i = 0; i < this.buttons.Count; i++ )
			{
				ButtonEx button = this.buttons[i];

				if ( button.Alignment == ButtonAlignment.Left )
					count++;
			}

			return count;
		}

		private int GetRightButtonsCount( )
		{
			int count = 0;

			for ( int i = 0; i < this.buttons.Count; i++ )
			{
				ButtonEx button = this.buttons[i];

				if ( button.Alignment == ButtonAlignment.Right )
					count++;
			}

			return count;
		}

		/// <summary>
		/// Splits buttons by alignment into new collections so each side is indexed from zero;
		/// buttons with any other alignment are never positioned.
		/// </summary>
		private void LayoutButtons( )
		{
			ButtonExCollection leftButtons = this.GetLeftButtons( );
			ButtonExCollection rightButtons = this.GetRightButtons( );


			this.LayoutButtons( leftButtons, ButtonAlignment.Left );
			this.LayoutButtons( rightButtons, ButtonAlignment.Right );

		}

		private ButtonExCollection GetLeftButtons( )
		{
			ButtonExCollection retVal = new ButtonExCollection( );

			for ( int i = 0; i < this.buttons.Count; i++ )
			{
				ButtonEx button = this.buttons[i];

				if ( button.Alignment == ButtonAlignment.Left )
					retVal.Add( button );
			}

			return retVal;
		}

		private ButtonExCollection GetRightButtons( )
		{
			ButtonExCollection retVal = new ButtonExCollection( );

			for ( int i = 0; i < this.buttons.Count; i++ )
			{
				ButtonEx button = this.buttons[i];

				if ( button.Alignment == ButtonAlignment.Right )
					retVal.Add( button );
			}

			return retVal;
		}

		/// <summary>
		/// Called once per side, so SetMargins runs twice per full layout; both calls compute the
		/// same values.
		/// </summary>
		private void LayoutButtons( ButtonExCollection collection, ButtonAlignment alignment )
		{
			if ( !IsHandleCreated )
				return;

			this.SetMargins( );

			int count = collection.Count;

			// X of the first right-aligned button. With Width 100, margin 2 and width 14, maxSize
			// is 80; the next right button sits 16 pixels further left at 64.
			int maxSize = this.Width - this.buttonsMargin - this.buttonsWidth - 4;

			for ( int i = 0; i < count; i++ )
			{
				ButtonEx button = collection[i];

				// Adds the button as a child on first layout; the Contains check prevents adding
				// it twice on later passes.
				if ( !this.Controls.Contains( button ) )
					this.Controls.Add( button );	

				button.DisallowSelectable( );
				button.DrawFocusRectangle = false;
				// Size and location are set only while AllowBoundsCore is true, and it is reset to
				// false at the end of each iteration.
				button.AllowBoundsCore = true;
				// Shrinks the button by the top margin plus one on each side: Height 20 with top
				// margin 2 gives 14.
				button.Height = this.Height - ( this.buttonsTopMargin + 1 ) * 2;
				button.Width = this.buttonsWidth;
				button.Cursor = System.Windows.Forms.Cursors.Arrow;
				button.forceFadedImage = true;
				int buttontopMargin = ( this.buttonsTopMargin == 2 ? 1 : 0 );

				// Left buttons advance by width plus margin from an initial margin: with width 14
				// and margin 2, x is 2, 18, 34.
				if ( alignment == ButtonAlignment.Left )
					button.Location = new Point( i * this.buttonsWidth + this.buttonsMargin * i + this.buttonsMargin, buttontopMargin );
				else
					button.Location = new Point( maxSize - ( i * this.buttonsWidth + this.buttonsMargin * ( i ) ), buttontopMargin );

				button.Visible = true;

				button.AllowBoundsCore = false;
			}
		}

		/// <summary>
		/// Subscribes to the button's PropertyChange so later alignment changes relayout; the
		/// handler is removed again on remove and clear.
		/// </summary>
		private void OnButtonInsertComplete( int index, object value )
		{
			ButtonEx button = (ButtonEx)value;
			button.PropertyChange += new ButtonExPropertyChangedEventHandler(this.OnPropertyChange);
			this.LayoutButtons( );
		}

		/// <summary>
		/// Hides and detaches the control before unsubscribing, then relays out the remaining
		/// buttons so margins shrink.
		/// </summary>
		private void OnButtonRemoveComplete( int index, object value )
		{
			Control button = (Control)value;
			button.Visible = false;
			this.Controls.Remove( (Control)value );
			ButtonEx buttonEx = (ButtonEx)value;
			buttonEx.PropertyChange -= new ButtonExPropertyChangedEventHandler(this.OnPropertyChange);
			this.LayoutButtons( );
		}

		private void OnButtonClearComplete( )
		{
			// Walks Controls backwards because Remove shifts later indices; every ButtonEx child
			// is removed, whatever its source.
			for ( int i = this.Controls.Count - 1; i >= 0; i-- )
			{
				ButtonEx buttonEx = this.Controls[i] as ButtonEx;
				if ( buttonEx == null )
					continue;
				buttonEx.Visible = false;
				buttonEx.PropertyChange -= new ButtonExPropertyChangedEventHandler(this.OnPropertyChange);
				this.Controls.Remove( buttonEx );
			}
			this.LayoutButtons( );
		}

		#endregion //Internal Methods

		#region Private/Internal Methods - New Methods For 1.47

		#region //SetDrawButtonBorder

		/// <summary>
		/// Pushes the current setting onto each button in the collection.
		/// </summary>
		private void SetDrawButtonBorder( )
		{
			for ( int i = 0; i < this.buttons.Count; i++ )
			{
				ButtonEx button = this.buttons[i];

				button.DrawBorder = this.drawButtonsBorder;

			}
		}

		#endregion //SetDrawButtonBorder

		#endregion //Private/Internal Methods - New Methods For 1.47

		#region Event Handling

		/// <summary>
		/// Only an Alignment change needs relayout, since it moves the button to the other side;
		/// other properties are ignored here.
		/// </summary>
		private void OnPropertyChange( ButtonEx buttonEx , ButtonExProperty property )
		{
			switch ( property )
			{
				case ButtonExProperty.Alignment :
					this.LayoutButtons( );
					break;
			}
		}

		#endregion //Event Handling

	}
}
