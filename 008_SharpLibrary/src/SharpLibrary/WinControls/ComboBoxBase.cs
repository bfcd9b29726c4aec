/*
 * Implements an owner-drawn WinForms combo box that paints its own flat border, drop-down arrow
 * area and selected item in Standard, Office2003 or XP-themed styles. Paint messages, focus
 * changes and mouse enter/leave all lead into DrawComboBoxBorder and the two arrow painters, which
 * share CalculateArrowBoxCoordinates for geometry and a cached theme handle for XP drawing. Colour
 * properties store Color.Empty as "unset" and their getters supply defaults; style setters raise
 * ComboBoxBasePropertyChange and invalidate only when the value changes. In toolbar mode, gaining
 * focus installs a thread mouse hook that clears focus on clicks elsewhere, and losing focus
 * removes it. GetItemString resolves display text for plain items and for data-bound sources.
 */
using System;
using System.Drawing;
using System.Collections;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Reflection;
using System.Security; 
using System.Runtime.InteropServices;
using System.Data;
using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	#region ComboBoxBase
	/// <summary>
	/// ComboBoxBase - control that represents basic functionality of ComboBoxEx.
	/// ComboBoxEx adds an image row and additional rows.
	/// [design support is done for outside devlopers - to use as a base for other
	/// ComboBox controls]
	/// </summary>
	[ToolboxItem(false)]
	public class ComboBoxBase : ComboBox
	{
		#region Field Definitions

		/// <summary>
		/// Most colour fields use Color.Empty to mean "not set": the matching property getter
		/// substitutes a system or ColorUtil default, and the ShouldSerialize method then reports
		/// false. customBorderColor has no fallback; while it is Empty, FixedBorder stays false.
		/// </summary>
		private Color selectedItemColor = Color.Empty;
		private Color selectedItemBorderColor = Color.Empty;
		private Color borderColor = Color.Empty;
		private Color dropDownArrowAreaNormalColor = Color.Empty;
		private Color dropDownArrowAreaHotColor = Color.Empty;
		private Color dropDownArrowAreaPressedColor = Color.Empty;
		private Color disableTextColor = Color.Empty;
		private Color disableBorderColor = Color.Empty;
		private Color arrowColor = Color.Empty;
		private Color arrowDisableColor = Color.Empty;
		private Color customBorderColor = Color.Empty;
		/// <summary>
		/// Handle returned by SetWindowsHookEx while the toolbar mouse hook is installed, and
		/// IntPtr.Zero otherwise. Every hooked message passes it to CallNextHookEx.
		/// </summary>
		private IntPtr mouseHookHandle = IntPtr.Zero;
        private Color disableBackColor = Color.Empty;
        /// <summary>
        /// Width in pixels of the drop-down arrow box. UpdateFontSettings switches it between 13
        /// and 15, and PassMsg reuses it for design-time hit testing.
        /// </summary>
        internal int arrowWidth = 13;
        /// <summary>
        /// A Font.Height at or above this threshold counts as a large font, which gets a wider
        /// arrow box and a bigger glyph.
        /// </summary>
        private int REGULAR_FONT_HEIGHT = 20;
        /// <summary>
        /// BackColor saved when the control is disabled, so OnEnabledChanged can restore it. It
        /// stays Empty until the first disable.
        /// </summary>
        private Color previousBackColor = Color.Empty;
        private ComboBoxBasePropertyChangedEventHandler propertyChanged;
        private EventHandler hideDropDown;
        private EnhancedSelection enhancedSelection;
        private bool drawRoundedCorners;
        private bool drawArrowHighlightedOnFixedBorder;
		/// <summary>
		/// Cached uxtheme handle for the COMBOBOX class. DrawXPThemedComboBox opens it lazily, and
		/// WM_THEMECHANGED or the finalizer closes it.
		/// </summary>
		private IntPtr hTheme = IntPtr.Zero;
		/// <summary>
		/// Pins the hook delegate so the garbage collector cannot reclaim it while native code
		/// holds the callback. StartHook allocates it and EndHook frees it.
		/// </summary>
		private GCHandle mouseProcHandle;
		private bool toolBarUse;
		/// <summary>
		/// True between StartHook and EndHook. It keeps focus events from installing a second hook
		/// or freeing the GCHandle twice.
		/// </summary>
		private bool hooked;
		/// <summary>
		/// Subclass attached to the edit child in DropDown style. For other styles it stays null,
		/// which is why MouseHook checks for null before comparing its handle.
		/// </summary>
		internal EditCtrlHook editHook;
		/// <summary>
		/// Set to true after the pressed arrow has been drawn while the list is dropped down.
		/// Nothing in this class clears it.
		/// </summary>
		internal bool forceUpdate;
        /// <summary>
        /// Set by DrawComboBoxBorder: true when the colour it was asked to draw equals BorderColor,
        /// checked before any style override replaces that colour.
        /// </summary>
        internal bool highlighted;
		private bool bUsingLargeFont;
		private bool disableHotTracking;
		private VisualStyle visualStyle;

		#endregion 

		#region Events

		/// <summary>
		/// Raised when a property on the ComboBoxBase has changed.
		/// </summary>
		[Category("ComboBox Events"), Description("Raised when a property on the ComboBoxBase has changed")]
		public event ComboBoxBasePropertyChangedEventHandler ComboBoxBasePropertyChange
		{
			// Subscribers are stored in the private propertyChanged delegate. OnPropertyChanged
			// invokes it after a setter actually changes a value.
			add
			{
				propertyChanged += value;
			}
			remove
			{
				propertyChanged -= value;
			}
		}

		/// <summary>
		/// Raised after the dropdown portion of the combo box gets hidden.
		/// </summary>
		[Category("ComboBox Events"), Description("Raised after the dropdown portion of the combo box gets hidden")]
		public event EventHandler HideDropDown
		{
			// Subscribers are stored in hideDropDown, which OnHideDropDown invokes when the
			// close-up command arrives through WndProc.
			add
			{
				hideDropDown += value;
			}
			remove
			{
				hideDropDown -= value;
			}
		}

		#endregion //Events

		#region Constructors, Init, and Cleanup

		/// <summary>
		/// Creates a new instance of the ComboBoxBase class.
		/// </summary>
		/// <param name="toolBarUse">Specify whether this ComboBox will be used inside a toolbar.
		/// This parameter takes care of itself removing the white border that is normally drawn
		/// when a control is on top of a control with a gradient of other advanced painting features
		/// such as the ones demonstrated in the imagePaintMenuApp example.</param>
		public ComboBoxBase(bool toolBarUse)
		{
			// Only the toolbar constructor records toolBarUse and removes the control from tab
			// order. The parameterless constructor leaves TabStop at its default.
			this.toolBarUse = toolBarUse;
			TabStop = false;
			InternalConstructor();
		}

		/// <summary>
		/// Creates a new instance of the ComboBoxBase class.
		/// </summary>
		public ComboBoxBase()
		{
			InternalConstructor();
		}

		private void InternalConstructor()
		{
            // Owner drawing routes every item through OnDrawItem and DoDrawComboBoxItem.
            // UpdateFontSettings then sizes the arrow from the initial font.
            DrawMode = DrawMode.OwnerDrawFixed;
            UpdateFontSettings();
        }

		~ComboBoxBase()
		{
			// Releases the theme handle if one is still open when the object is collected.
			if (hTheme != IntPtr.Zero)
			{
				UxTheme.CloseThemeData(hTheme);
			}
		}

		#endregion //Constructors, Init, and Cleanup

		#region Event Handlers

        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            // DisableBackColor falls back to BackColor when unset, so with no disable colour the
            // swap writes BackColor back onto itself. previousBackColor still captures it, and
            // re-enabling restores it.
            if (DisableBackColor != Color.Empty && !Enabled)
            {
                previousBackColor = BackColor;
                BackColor = DisableBackColor;
            }
            else if (previousBackColor != Color.Empty && Enabled)
            {
                BackColor = previousBackColor;
            }
        }

		protected override void OnSystemColorsChanged(EventArgs e)
		{
            base.OnSystemColorsChanged(e);
            // Recomputes the arrow width and the large-font flag from the current Font whenever
            // system colours change.
            UpdateFontSettings();
		}

		protected override void OnPaint(PaintEventArgs pe)
		{
			base.OnPaint (pe);

			//only paint the default. If its a DropDown don't do any custom painting.
			// Windows never paints a combo box through OnPaint; Mono does, over the items drawn.
			if (DropDownStyle == ComboBoxStyle.DropDown || !OSVersion.IsWindows())
				return;

			if(!this.Enabled)
			{
				DrawDisableState();
				return;
			}

			// Order matters: background first, then the selected item text inset by
			// DrawComboBoxItemEx, then the border and arrow on top so they are not overwritten.
			PaintComboBoxBackground(pe.Graphics, BackColor);
			Rectangle bounds = ClientRectangle;
			//draw the currently selected Item Text
			DrawComboBoxItemEx(pe.Graphics, bounds, SelectedIndex, false, true);

			// The mouse position is read at paint time rather than tracked, because a repaint can
			// happen without a preceding enter or leave event.
			Point mp = Control.MousePosition; 
			mp = PointToClient(mp); 
			bool bContainsMouse = bounds.Contains(mp); 

			// Unfocused with the pointer outside: the border is drawn in BackColor, which hides
			// it, and the arrow in its normal state. Otherwise the border uses BorderColor and the
			// arrow is left as already painted.
			if (!ContainsFocus && !bContainsMouse)
			{
				DrawComboBoxBorder(pe.Graphics, BackColor);
				DrawComboBoxArrowNormal(pe.Graphics, true);
			}
			else
			{
				DrawComboBoxBorder(pe.Graphics, BorderColor);
			}
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated (e);

			if (DropDownStyle == ComboBoxStyle.DropDown)
			{
				// In DropDown style the text area is a separate edit child window, fetched by
				// control id 1001 and subclassed through EditCtrlHook.
				IntPtr edithWnd = WindowsAPI.GetDlgItem(Handle, 1001);
				// With common controls 6 loaded, the native XP look is turned off unless
				// VisualStyle asks for XPTheme, so that the custom arrow painting is not drawn
				// over the themed one.
				if (WindowsAPI.IsCommonCtrl6() && visualStyle != VisualStyle.XPTheme)
				{
                    WindowsAPI.DisableWindowsXPTheme(Handle);
				}

				editHook = new EditCtrlHook(this);
				editHook.AssignHandle(edithWnd);
			}
		}

		protected override void OnDrawItem(DrawItemEventArgs e)
		{
            Graphics g = e.Graphics;
            Rectangle itemRect = e.Bounds;
            bool itemSelected = (e.State & DrawItemState.Selected) > 0;
            bool itemEdit = (e.State & DrawItemState.ComboBoxEdit) > 0;
			// Index -1 (an empty edit area) draws nothing. Any other index goes to the overridable
			// DrawComboBoxItem with the selected and edit-area flags taken from e.State.
			if (e.Index != -1)
			{
				if(DataSource == null && e.Index < Items.Count)
				{
					DrawComboBoxItem(g, itemRect, e.Index, itemSelected, itemEdit);
				}
				else
				{
					DrawComboBoxItem(g, itemRect, e.Index, itemSelected, itemEdit);
				}
			}
		}

		protected override void OnMeasureItem(MeasureItemEventArgs e)
		{
			// The item height comes from measuring a fixed sample string in the current Font plus
			// 4 pixels. For example, a text height of 13 gives items 17 pixels high. Index -1
			// leaves the height unchanged.
			if (e.Index != -1)
			{
				string sample = "Sample Text";
				Graphics g = Graphics.FromHwnd(this.Handle);

                Size textSize = TextUtil.GetTextSize(g, sample, Font);
				//add 4 to the height so the border won't be clipped
				e.ItemHeight = textSize.Height + 4;
			}
		}
        
		protected override void WndProc(ref Message m)
		{
			// Messages that arrive when the window object is no longer valid are dropped without
			// calling base.WndProc.
			if (!SharpLibrary.General.DrawUtil.IsValidWindowObject(this))
				return;

			bool forcePaint = false;
			bool passMsgs = true;

			switch (m.Msg)
			{
				case 0x31A: //WM_THEMECHANGED - for changing themes at runtime
					// Closing the cached handle makes the next DrawXPThemedComboBox call reopen
					// theme data for the new theme.
					if (hTheme != IntPtr.Zero)
					{
						UxTheme.CloseThemeData(hTheme);
						hTheme = IntPtr.Zero;
					}
					break;
				case 0x000F: //WM_PAINT
					// The custom border and arrow are painted after base.WndProc has finished its
					// own paint, so the custom look lands on top.
					forcePaint = true;
					break;
				case 0x2111: //WM_COMMAND
					//set up for notification of events
					//get high order 16 bits of command code first
					int command = WindowsAPI.HIGH_ORDER(m.WParam.ToInt32());
					//take only command codes wherein high order word is equal to 0x0008 -
					//ComboBox Hide event - arrow key for drop down
					switch (command)
					{
						// The high word of WParam carries the combo box notification code. Code 8
						// is handled as the list closing and raises HideDropDown.
						case 0x0008:
							OnHideDropDown();
							break;
					}
					break;

			}

			// Every message still reaches the base ComboBox. The switch above only adds side
			// effects before or after it.
			if (passMsgs)
				base.WndProc (ref m);

			//Display back the border when the mouse leaves the control
			//Using WM_PAINT does not always work - which is the reason for the refreshing logic done here
			//WM_PAINT is there because of Scroll Bar when the focus leaves the control - for refresh problems
			//WM_PAINT also displays the border when the combo box looses focus
			if (forcePaint)
			{
				// ForcePaint draws directly on the window after the base paint, using the same
				// focus and mouse rules as OnPaint.
				ForcePaint(ref m);
			}
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter (e);

			// Enter and focus repaint immediately through CreateGraphics rather than Invalidate,
			// drawing the highlighted border and the hot arrow.
			Graphics g = this.CreateGraphics();
			DrawComboBoxBorder(g, BorderColor);
			DrawComboBoxArrowSelected(g, false); 
			g.Dispose();
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave (e);

			// The highlight stays while the control has focus. Only an unfocused control reverts
			// to the hidden border and normal arrow.
			if (!ContainsFocus)
			{
				Graphics g = this.CreateGraphics();
                DrawComboBoxBorder(g, BackColor);
				DrawComboBoxArrowNormal(g, false); 
				g.Dispose();
			}
		}

		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus (e);

			Graphics g = this.CreateGraphics();
            DrawComboBoxBorder(g, BackColor);
			DrawComboBoxArrowNormal(g, false); 
			g.Dispose();

			//Remove Mouse hook
			if (toolBarUse && hooked)
			{
				hooked = false;
				EndHook();
			}
		}

		protected override void OnGotFocus(EventArgs e)
		{
			base.OnGotFocus (e);

			Graphics g = this.CreateGraphics();
			DrawComboBoxBorder(g, BorderColor);
			DrawComboBoxArrowSelected(g, false); 
			g.Dispose();

			//Insert Mouse Hook
			if (toolBarUse && !hooked)
			{
				hooked = true;
				StartHook();
			}
		}

		#endregion //Event Handlers

		#region Method Overrides

		protected virtual void OnPropertyChanged(ComboBoxBaseProperty property)
		{
			// Raises the change event first, then invalidates so the new property value shows on
			// the next paint.
			if (propertyChanged != null)
				propertyChanged(this, property);
			Invalidate();
		}

		protected virtual void OnHideDropDown()
		{
			// Invoked from WndProc on the close-up notification. It invalidates so the arrow loses
			// its pressed look.
			if (hideDropDown != null)
				hideDropDown(this, EventArgs.Empty);
			Invalidate();
		}

		protected virtual void DrawDisableState()
		{
			// Paints background, border in DisableBorderColor and the disabled arrow through its
			// own Graphics, ignoring the paint clip.
			Graphics g = CreateGraphics();
			PaintComboBoxBackground(g, BackColor);
			DrawComboBoxBorder(g, DisableBorderColor);
			DrawComboBoxArrowNormal(g, true);
			g.Dispose();
		}

		protected virtual void DrawComboBoxItem(Graphics g, Rectangle bounds, int Index, bool selected, bool editSel)
		{
			// The index is ignored here; derived classes can override to draw per-item content.
			// This class always paints background and selection only.
			DoDrawComboBoxItem(g, bounds, selected, editSel);
		}

		protected virtual void DrawComboBoxItemEx(Graphics g, Rectangle bounds, int Index, bool selected, bool editSel)
		{
			// Shrinks the bounds by 3 pixels on every side before drawing. For example, a 120x21
			// client area becomes a 114x15 box at (3,3), which keeps the item clear of the border
			// and arrow outlines.
			bounds.Inflate(-3, -3);
			DoDrawComboBoxItem(g, bounds, selected, editSel);
		}

		#endregion // Method Overrides

		#region Public Properties

		#region DisableBackColor

		/// <summary>
		/// The background color shown when the control is in Disable state.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("The background color of the TextBoxEx control when in disable state")]
		public Color DisableBackColor
		{
			get
			{
				// An unset disable colour returns the live BackColor, so OnEnabledChanged always
				// has a colour to swap in.
				if (disableBackColor == Color.Empty)
					return BackColor;
				else
					return disableBackColor;
			}
			set
			{
				if (disableBackColor != value)
				{ 
					disableBackColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.DisableBackColor); 
				}
			}
		}

		/// <summary>
		/// The designer finds ShouldSerializeX and ResetX methods by name. These pairs keep unset
		/// colours out of generated code and let "Reset" return a colour to Empty.
		/// </summary>
		private bool ShouldSerializeDisableBackColor()
		{
			return (disableBackColor != Color.Empty);
		}

		private void ResetDisableBackColor()
		{
			DisableBackColor = Color.Empty;
		}
		#endregion 

        #region DrawArrowHighlightedOnFixedBorder

        /// <summary>
        /// Allow or disable drawing of the arrow area when the mouse
        /// moves over the control if the CustomBorderColor is set and DisableHotTracking is set.
        /// </summary>
        [Category("ComboBox Properties"), Localizable(true), DefaultValue(false)]
        public bool DrawArrowHighlightedOnFixedBorder
        {
            get
            {
                return drawArrowHighlightedOnFixedBorder;
            }
            set
            {
                if (drawArrowHighlightedOnFixedBorder != value)
                {
                    drawArrowHighlightedOnFixedBorder = value;
                    OnPropertyChanged(ComboBoxBaseProperty.DrawArrowHighlightedOnFixedBorder);
                }
            }
        }

        #endregion

		#region DrawRoundedCorners

		/// <summary>
		/// Draw the control with rounded corners or not.
		/// The default is false.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), DefaultValue(false)]
		public bool DrawRoundedCorners
		{
			get
			{
				return drawRoundedCorners;
			}
			set
			{
				if (drawRoundedCorners != value)
				{
					drawRoundedCorners = value;
					OnPropertyChanged(ComboBoxBaseProperty.DrawRoundedCorners);
				}
			}
		}

		#endregion

		#region EnhancedSelection

		/// <summary>
		/// The EnhancedSelection object use to draw the currently selected item.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), DefaultValue(null), Description("The EnhancedSelection object use to draw the currently selected item.")]
		public EnhancedSelection EnhancedSelection
		{
			get
			{
				return enhancedSelection;
			}
			set
			{
				if (enhancedSelection != value)
				{
					enhancedSelection = value;
					OnPropertyChanged(ComboBoxBaseProperty.EnhancedSelection);
				}
			}
		}
        #endregion

		#region VisualStyle

		/// <summary>
		/// VisualStyle - determines the Color Style of the ComboBox when in different states.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), DefaultValue(VisualStyle.Standard), Description("The VisualStyle used to draw the button")]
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
					visualStyle = value;
					OnPropertyChanged(ComboBoxBaseProperty.VisualStyle);
				}
			}
		}
		#endregion 

		#region CustomBorderColor

		/// <summary>
		/// An unuique border around the ComboBox.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("A border that will be drawn if DisableHotTracking is set to true")]
		public Color CustomBorderColor
		{
			get
			{
				return customBorderColor;
			}
			set
			{
				if (customBorderColor != value)
				{
					customBorderColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.CustomBorderColor); 
				}
			}
		}

		private bool ShouldSerializeCustomBorderColor()
		{
			return (customBorderColor != Color.Empty);
		}

		private void ResetCustomBorderColor()
		{
			CustomBorderColor = Color.Empty;
		}
		#endregion 

		#region DisableHotTracking

		/// <summary>
		/// A flag which, when set, will disable the painting of the highlighting border when the mouse is over.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Disables the painting of the highlighting border when the mouse is over"), DefaultValue(false)]
		public bool DisableHotTracking
		{
			get
			{
				return disableHotTracking;
			}
			set
			{ 
				if (disableHotTracking != value)
				{
					disableHotTracking = value;
					OnPropertyChanged(ComboBoxBaseProperty.DisableHotTracking);
				}
			}
		}

		#endregion 

		#region DrawMode

		/// <summary>
		/// Hides DrawMode from the designer.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public new DrawMode DrawMode
		{
			get
			{
				return base.DrawMode;
			}
			set
			{
				base.DrawMode = value;
			}
		}

		#endregion 

		#region Value

		/// <summary>
		/// The selected item; eList.Data returns the data kept under this name.
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public object Value
		{
			get
			{
				return SelectedItem;
			}
		}

		#endregion

		#region ToolBarUse

		/// <summary>
		/// Flag which is used to tell the ComboBox that it will be used inside a ToolBar
		/// with Gradient Style.
		/// </summary>
		[Category("ComboBox Properties"), DefaultValue(false), Browsable(false)]
		public bool ToolBarUse
		{
			get
			{
				return toolBarUse;
			}
			set
			{
				toolBarUse = value;
			}
		}

		#endregion

		#endregion //Public Properties

		#region Public Methods

		/// <summary>
		/// SelectedIndex is customized to fire ComboBoxEx selection event, or ComboBox box
		/// selection event.
		/// This allows a form designer to set the selected index during design time.
		/// </summary>
		[Category("ComboBox Properties"), Description("Allows a to select the index of the current element from the IDE designer"), Browsable(true)]
		[DefaultValue(-1), Localizable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public override int SelectedIndex
		{
			get
			{
				return base.SelectedIndex;
			}
			set
			{
				// Indexes at or beyond Items.Count are silently ignored. When data-bound, clearing
				// the selection with -1 first moves the binding position to 0, then the base
				// setter applies -1.
				if (value < Items.Count)
				{
					if(DataManager != null && value == -1)
					{
						DataManager.Position = 0;
					}
					base.SelectedIndex = value;	
				}
			}
		}
        /// <summary>
        /// Sets the height of the font.
        /// </summary>
        /// <param name="height"></param>
        public void SetFontHeight(int height)
        {
            // Sets the protected Control.FontHeight value directly.
            FontHeight = height; 
        }

		/// <summary>
		/// Forces the window handle of the control to be recreated.
		/// </summary>
		public void ForceRecreateHandle()
		{
			// Rebuilds the native window. OnHandleCreated then runs again and reattaches the edit
			// hook in DropDown style.
			RecreateHandle();
		}

		#endregion //Public Methods 
	
		#region Private Properties

		#region SelectedItemColor
		/// <summary>
		/// SelectedItemColor - color of the selected item when the focus is in the edit region of the ComboBoxEx control.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Background color of the selected item")]
		public Color SelectedItemColor
		{
			get
			{
				if (selectedItemColor == Color.Empty)
					return SharpLibrary.General.ColorUtil.VSNetSelectionColor;
				else
					return selectedItemColor;
			}
			set
			{
				if (selectedItemColor != value)
				{ 
					selectedItemColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.SelectedItemColor); 
				}
			}
		}

		private bool ShouldSerializeSelectedItemColor()
		{
			return (selectedItemColor != Color.Empty);
		}

		private void ResetSelectedItemColor()
		{
			SelectedItemColor = Color.Empty;
		}
		#endregion 

		#region SelectedItemBorderColor
		/// <summary>
		/// SelectedItemBorderColor - color of the selected item's border when the focus is in the edit region of the ComboBoxEx control.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Border color of the selected item")]
		public Color SelectedItemBorderColor
		{
			get
			{
				if (selectedItemBorderColor == Color.Empty)
					return SystemColors.Highlight;
				else
					return selectedItemBorderColor;
			}
			set
			{
				if (selectedItemBorderColor != value)
				{ 
					selectedItemBorderColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.SelectedItemBorderColor);
				}
			}
		}

		private bool ShouldSerializeSelectedItemBorderColor()
		{
			return (selectedItemBorderColor != Color.Empty);
		}

		private void ResetSelectedItemBorderColor()
		{
			SelectedItemBorderColor = Color.Empty;
		}
		#endregion 

		#region DropDownArrowAreaNormalColor
		/// <summary>
		/// DropDownArrowAreaNormalColor - color of the dropdown arrow area when the combobox is not selected (or when it does not have the focus).
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Color of the area that when clicked drops down the combo box")]
		public Color DropDownArrowAreaNormalColor
		{
			get
			{
				if (dropDownArrowAreaNormalColor == Color.Empty)
					return SystemColors.Control;
				else
					return dropDownArrowAreaNormalColor;
			}
			set
			{
				if (dropDownArrowAreaNormalColor != value)
				{ 
					dropDownArrowAreaNormalColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.DropDownArrowAreaNormalColor); 
				}
			}
		}

		private bool ShouldSerializeDropDownArrowAreaNormalColor()
		{
			return (dropDownArrowAreaNormalColor != Color.Empty);
		}

		private void ResetDropDownArrowAreaNormalColor()
		{
			DropDownArrowAreaNormalColor = Color.Empty;
		}
		#endregion 

		#region DropDownArrowAreaHotColor
		/// <summary>
		/// DropDownArrowAreaHotColor - color of the dropdown arrow area when the ComboBoxEx has the focus, or when the mouse is hovering over the ComboBoxEx area.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Color of the dropdown click area when the mouse is over the combo box or the combo box has the focus.")]
		public Color DropDownArrowAreaHotColor
		{
			get
			{
				if (dropDownArrowAreaHotColor == Color.Empty)
					return SharpLibrary.General.ColorUtil.VSNetSelectionColor;
				else
					return dropDownArrowAreaHotColor;
			}
			set
			{
				if (dropDownArrowAreaHotColor != value)
				{ 
					dropDownArrowAreaHotColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.DropDownArrowAreaHotColor); 
				}
			}
		}

		private bool ShouldSerializeDropDownArrowAreaHotColor()
		{
			return (dropDownArrowAreaHotColor != Color.Empty);
		}

		private void ResetDropDownArrowAreaHotColor()
		{
			DropDownArrowAreaHotColor = Color.Empty;
		}
		#endregion 

		#region BorderColor
		/// <summary>
		/// BorderColor - color of the ComboBoxEx border when the ComboBoxEx has the focus, or when the mouse is hovering over the ComboBoxEx area.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Border color of the combo box when the mouse is over it or the combo box has the focus.")]
		public Color BorderColor
		{
			get
			{
				if (borderColor == Color.Empty)
					return SystemColors.Highlight;
				else
					return borderColor;
			}
			set
			{
				if (borderColor != value)
				{ 
					borderColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.BorderColor); 
				}
			}
		}

		private bool ShouldSerializeBorderColor()
		{
			return (borderColor != Color.Empty);
		}

		private void ResetBorderColor()
		{
			BorderColor = Color.Empty;
		}
		#endregion 

		#region DropDownArrowAreaPressedColor
		/// <summary>
		/// DropDownArrowAreaPressedColor - color of the dropdown arrow area when the mouse button is pressed over it.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Color of the dropdown arrow area when the combo box is dropped")]
		public Color DropDownArrowAreaPressedColor
		{
			get
			{
				if (dropDownArrowAreaPressedColor == Color.Empty)
					return SharpLibrary.General.ColorUtil.VSNetPressedColor;
				else
					return dropDownArrowAreaPressedColor;
			}
			set
			{
				if (dropDownArrowAreaPressedColor != value)
				{ 
					dropDownArrowAreaPressedColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.DropDownArrowAreaPressedColor); 
				}
			}
		}

		private bool ShouldSerializeDropDownArrowAreaPressedColor()
		{
			return (dropDownArrowAreaPressedColor != Color.Empty);
		}

		private void ResetDropDownArrowAreaPressedColor()
		{
			DropDownArrowAreaPressedColor = Color.Empty;
		}
		#endregion 

		#region DisableTextColor
		/// <summary>
		/// DisableTextColor - color of the TextBoxEx text when in the Disable state.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Color of the text when the combo box is in disable state")]
		public Color DisableTextColor
		{
			get
			{
				if (disableTextColor == Color.Empty)
					return SystemColors.ControlDark;
				else
					return disableTextColor;
			}
			set
			{
				if (disableTextColor != value)
				{ 
					disableTextColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.DisableTextColor); 
				}
			}
		}

		private bool ShouldSerializeDisableTextColor()
		{
			return (disableTextColor != Color.Empty);
		}

		private void ResetDisableTextColor()
		{
			DisableTextColor = Color.Empty;
		}
		#endregion 

		#region DisableBorderColor
		/// <summary>
		/// DisableBorderColor - color of the TextBoxEx border when in the Disable state.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Color of the border of the combo box when in disable state")]
		public Color DisableBorderColor
		{
			get
			{
				if (disableBorderColor == Color.Empty)
					return SystemColors.ControlDark;
				else
					return disableBorderColor;
			}
			set
			{
				if (disableBorderColor != value)
				{ 
					disableBorderColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.DisableBorderColor); 
				}
			}
		}

		private bool ShouldSerializeDisableBorderColor()
		{
			return (disableBorderColor != Color.Empty);
		}

		private void ResetDisableBorderColor()
		{
			DisableBorderColor = Color.Empty;
		}
		#endregion 

		#region ArrowColor
		/// <summary>
		/// ArrowColor - color of the arrow image when the ComboBoxEx has the focus.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Color of the arrow in normal state")]
		public Color ArrowColor
		{
			get
			{
				if (arrowColor == Color.Empty)
					return SystemColors.ControlText;
				else
					return arrowColor;
			}
			set
			{
				if (arrowColor != value)
				{ 
					arrowColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.ArrowColor); 
				}
			}
		}

		private bool ShouldSerializeArrowColor()
		{
			return (arrowColor != Color.Empty);
		}

		private void ResetArrowColor()
		{
			ArrowColor = Color.Empty;
		}
		#endregion 

		#region ArrowDisableColor
		/// <summary>
		/// ArrowDisableColor - color of the arrow image when the ComboBoxEx is in the Disable state.
		/// </summary>
		[Category("ComboBox Properties"), Localizable(true), Description("Color of the arrow in disable state")]
		public Color ArrowDisableColor
		{
			get
			{
				if (arrowDisableColor == Color.Empty)
					return SystemColors.ControlDark;
				else
					return arrowDisableColor;
			}
			set
			{
				if (arrowDisableColor != value)
				{ 
					arrowDisableColor = value; 
					OnPropertyChanged(ComboBoxBaseProperty.ArrowDisableColor); 
				}
			}
		}

		private bool ShouldSerializeArrowDisableColor()
		{
			return (arrowDisableColor != Color.Empty);
		}

		private void ResetArrowDisableColor()
		{
			ArrowDisableColor = Color.Empty;
		}
		#endregion 
		
		private bool FixedBorder
		{
			get
			{
				// A fixed border is in effect only when hot tracking is off and a custom border
				// colour has been given. Unfocused painting then uses customBorderColor instead of
				// hiding the border.
				return (disableHotTracking && (customBorderColor != Color.Empty));
			}
		}
		#endregion //Private Properties

		#region Private Methods

		private void DoDrawComboBoxItem(Graphics g, Rectangle bounds, bool selected, bool editSel)
		{
            // Fill the Rectangle with the BackColor
            using (Brush brush = new SolidBrush(BackColor))
            {
                // Clears the item area so text left from a previous state does not show through.
                g.FillRectangle(brush, bounds.Left, bounds.Top, bounds.Width, bounds.Height);
            }

			//draw the item normally if it is not in the edit box
			if (selected && !editSel)
			{
				// A selected item in the drop-down list gets either the EnhancedSelection painter
				// or a SelectedItemColor fill with a one-pixel SelectedItemBorderColor frame. The
				// frame uses width-1 and height-1 so the right and bottom pen pixels stay inside
				// the bounds.
				if (enhancedSelection != null)
				{
					enhancedSelection.DrawSelection(g, bounds, selected);
				} else 
				{
					using (Brush brush = new SolidBrush(SelectedItemColor))
					{
						g.FillRectangle(brush, bounds.Left, bounds.Top, bounds.Width, bounds.Height);
					}
					using (Pen pen = new Pen(SelectedItemBorderColor))
					{
						g.DrawRectangle(pen, bounds.Left, bounds.Top, bounds.Width - 1, bounds.Height - 1);
					}
				}
			}
			else
			{
				//Clear the rectangle first
                using (Brush brush = new SolidBrush(BackColor))
                {
                    g.FillRectangle(brush, bounds.Left, bounds.Top, bounds.Width, bounds.Height);
                }

				// While focus is still inside, drawing the edit area also repaints the arrow as
				// hot. Otherwise the background fill would leave it looking unfocused.
				if (editSel && ContainsFocus)
				{
					//paint the edit region with the selected color - because the focus is still in the control
					DrawComboBoxArrowSelected(g, false);
				}
			}
		}

		private void PaintComboBoxBackground(Graphics g, Color BackColor)
		{
			// Inset by one pixel so the outermost border row, painted separately by
			// DrawComboBoxBorder, is left alone.
			Rectangle rect = ClientRectangle;
			rect.Inflate(-1, -1);

            using (Brush brush = new SolidBrush(BackColor))
            {
                g.FillRectangle(brush, rect);
            }
		}

		private void CalculateArrowBoxCoordinates(
			out int left, out int top, out int width, out int height)
		{ 
			// For example, a 120x21 client area with square corners and arrowWidth 13 gives width
			// 13, left 120-13-2=105, top 2 and height 17. With rounded corners on an XP-based
			// system it gives width 15, left 102, top 3 and height 15.
			Rectangle rect = ClientRectangle; 
			if (drawRoundedCorners)
			{
				// Rounded corners use a 3-pixel inset instead of 2, and the box is two pixels
				// wider on XP-based systems.
				if (!SharpLibrary.Win32.OSVersion.IsWindowsXPBased())
				{
					width = arrowWidth;
				}
				else
				{
					width = arrowWidth + 2;
				}
				left = rect.Right - width - 3;
				top = rect.Top + 3;
				height = rect.Height - 6; 
			}
			else
			{
				width = arrowWidth;
				left = rect.Right - width - 2;
				top = rect.Top + 2;
				height = rect.Height - 4; 
			} 
		}

		private void DrawArrowGlyph(Graphics g, bool disable, int arrowLeftOffset)
		{ 
			int left, top, width, height; 
			CalculateArrowBoxCoordinates(out left, out top, out width, out height);

			// Large fonts widen the triangle by 2 pixels on each side and lengthen it by 2.
			// arrowLeftOffset moves the whole glyph, matching arrow-area fills that start one
			// pixel right of left.
			int shiftLeft = 0;
			if (bUsingLargeFont)
				shiftLeft = 2;

			if (arrowLeftOffset != 0) 
			{
				left = left + arrowLeftOffset;
			}
 
			// Draw the glyph 
			Point[] pts = new Point[3];
			// The triangle hangs from a row one pixel above the vertical centre. With left 105,
			// width 13, top 2 and height 17, the points are (109,9), (114,9) and (111,12). With a
			// large font they become (107,9), (116,9) and (111,14).
			pts[0] = new Point(left + width / 2 - 2 - shiftLeft, 
				top + height / 2 - 1); 
			pts[1] = new Point(left + width / 2 + 3 + shiftLeft, 
				top + height / 2 - 1); 
			pts[2] = new Point(left + width / 2, 
				top + height / 2 - 1 + 3 + shiftLeft); 
			
			if (disable) 
			{
                using (Brush brush = new SolidBrush(ArrowDisableColor))
                {
                    g.FillPolygon(brush, pts);
                }
			} 
			else 
			{
                using (Brush brush = new SolidBrush(ArrowColor))
                {
                    g.FillPolygon(brush, pts);
                }
			}
		}

		private void ForcePaint(ref Message m)
		{
			// The message itself is not read; drawing happens on a fresh Graphics for the whole
			// window after the base paint.
			Graphics g = Graphics.FromHwnd(Handle);

			if (!this.Enabled)
			{
				// The Graphics is disposed before DrawDisableState, which creates its own.
				g.Dispose();
				DrawDisableState();
				return;
			}

			Rectangle bounds = ClientRectangle;
			Point mp = Control.MousePosition; 
			mp = PointToClient(mp); 
			bool bContainsMouse = bounds.Contains(mp);

			// Same rule as OnPaint, except that the focused or hovered case also repaints the
			// arrow as selected.
			if (!ContainsFocus && !bContainsMouse)
			{
				DrawComboBoxBorder(g, BackColor);
				DrawComboBoxArrowNormal(g, false); 
			}
			else
			{
				DrawComboBoxBorder(g, BorderColor);
				DrawComboBoxArrowSelected(g, false); 
			}
			g.Dispose();
		}

		//If any portion of the Form is moved, or moved outside scope of the combobox, the control
		//removes painting of the Selection (BorderColor) around the ComboBox - because WM_PAINT is not sent
		//All of it is done here or by sending a WM_PAINT from one of the inheriting classes
		private void StartHook()
		{
			WindowsAPI.HookProc HK = new WindowsAPI.HookProc(MouseHook);
			// The handle keeps the delegate alive for as long as the hook exists. Without it the
			// collected delegate could still be called from native code.
			mouseProcHandle = GCHandle.Alloc(HK);
			// A WH_MOUSE hook on the current thread only, so only mouse messages for this UI
			// thread's windows reach MouseHook.
			mouseHookHandle = WindowsAPI.SetWindowsHookEx(WindowsHookCodes.WH_MOUSE, HK, IntPtr.Zero, WindowsAPI.GetCurrentThreadId()); 
			if (mouseHookHandle == IntPtr.Zero)
			{
				// Installation failure is reported as a SecurityException. The hooked flag has
				// already been set to true by OnGotFocus at that point.
				throw new SecurityException(); 
			}
		}

		private void EndHook()
		{
			// Must follow a successful StartHook: freeing an unallocated GCHandle throws, and the
			// hooked flag is what keeps the two calls paired.
			WindowsAPI.UnhookWindowsHookEx(mouseHookHandle);
			mouseProcHandle.Free();
			mouseHookHandle = IntPtr.Zero;
		}

		private void UpdateFontSettings()
		{
			// For example, a font whose Height is 22 gives arrowWidth 15 and large-font glyphs,
			// while a Height of 13 gives 13 and normal glyphs.
			int height = this.Font.Height;

			//usage of another font during design time will cause the arrow to get smaller or larger
			//depending on the font selected
			if (height >= this.REGULAR_FONT_HEIGHT)
			{
				arrowWidth = 15;
				bUsingLargeFont = true;
			}
			else
			{
				arrowWidth = 13;
				bUsingLargeFont = false;
			}
		}

		private IntPtr MouseHook(int code, IntPtr wparam, IntPtr lparam)
		{
			//pass only mouse messages to get Marshall compatible MOUSEHOOKSTRUCT
			//removes severe SecurityException if WM_KEYDOWN or WM_CHAR is passed
			//as these two messages do not have MOUSEHOOKSTRUCT
			//so managed Marshalling does not work
			MOUSEHOOKSTRUCT mh;
			// The hook's lParam is read as a MOUSEHOOKSTRUCT to learn which window the mouse
			// message targets.
			mh = (MOUSEHOOKSTRUCT)Marshal.PtrToStructure(
				lparam, typeof(MOUSEHOOKSTRUCT));

			//for left button down and right button down command target is other than the combobox
			//0x0201 = WM_LBUTTONDOWN, 0x0204 = WM_RBUTTONDOWN, 0x00A1 = WM_NCLBUTTONDOWN
			if ((mh.hwnd != Handle && !DroppedDown && ((editHook == null) || (mh.hwnd != editHook.Handle)) && (((int)wparam == 0x0201) || ((int)wparam == 0x0204))) || 
				((int)wparam == 0x00A1))
			{
				WindowsAPI.SetFocus(IntPtr.Zero);
			}
			//for left button up and right button up command target is other than the combobox
			//0x0202 = WM_LBUTTONUP, 0x0205 = WM_RBUTTONUP, 0x00A2 = WM_NCLBUTTONUP
			else if ((mh.hwnd != Handle && !DroppedDown && ((editHook == null) || (mh.hwnd != editHook.Handle)) && (((int)wparam == 0x0202) || ((int)wparam == 0x0205))) || 
				((int)wparam == 0x00A2))
			{
				WindowsAPI.SetFocus(IntPtr.Zero);
			}

			// Always forwards to the next hook, whether focus was cleared or not, so other hooks
			// still see the message.
			return WindowsAPI.CallNextHookEx(mouseHookHandle,code,wparam,lparam);
		}

		protected string GetItemString(int index)
		{
			string s = string.Empty;

			// Unbound lists read Items directly. An index past the end returns an empty string
			// instead of throwing.
			if(DataSource == null)
			{
				if (index < Items.Count)
				{
					s = Items[index].ToString();
				}
			}
			else
			{
				// With formatting enabled and both members set, the base GetItemText applies the
				// normal ComboBox formatting rules.
				if(DataSource != null && FormattingEnabled && DisplayMember != null && ValueMember != null)
				{
					s = GetItemText(Items[index]);
				}
				else
				{
					IList list = null;
					// A single-level DisplayMember on an IList is resolved by reflection: first a
					// public property of that name on the item, then a column of a DataRowView,
					// and finally the item's ToString.
					if(DataSource is IList && DisplayMember != null && DisplayMember.IndexOf(".") == -1)
					{
						list = (IList)DataSource;						
						object val = list[index];
						Type valType = val.GetType();

						PropertyInfo pi = valType.GetProperty(DisplayMember);
						if (pi != null)
						{
							// The property value is cast to string, so the property must return a
							// string or null.
							s = (string)pi.GetValue(val, null);
						}
						else
						{							
							Type dataRowViewType = typeof(DataRowView);

							//Check if Type of value is DataRowView
							if(val.GetType() == dataRowViewType)
							{
								DataRowView row = val as DataRowView;
								s = row[DisplayMember].ToString();
							}
							else
							{
								s = val.ToString();
							}    
						}
					}
					else if(DataSource is IListSource || DataSource is IList)
					{
						string displayMemberWithoutProp = string.Empty;
						string displayMemberProp = string.Empty;
						string displayMemberString = DisplayMember;
						// All parts but the last form the navigation path and the last is the
						// property name. For example, "Orders.Customer.Name" gives path
						// "Orders.Customer" and property "Name", while "Name" alone gives an empty
						// path and property "Name".
						string[] displayMembers = displayMemberString.Split('.');
					
						if(displayMembers.Length < 1)
						{
							throw new ArgumentException("The supplied DataSource is a list that requires a corresponding DisplayMember.");
						}
						else if( displayMembers.Length > 1)
						{
							displayMemberWithoutProp = displayMembers[0];

							for(int i=1; i<(displayMembers.Length - 1); ++i)
							{
								displayMemberWithoutProp = displayMemberWithoutProp + "." + displayMembers[i];
							}
						}

						displayMemberProp = displayMembers[displayMembers.Length - 1];

						// A DisplayMember ending in a dot leaves an empty property name, which
						// yields an empty string.
						if(displayMemberProp == string.Empty)
							return string.Empty;
						
						// The currency manager for the navigation path supplies the item property
						// descriptors and the list that the index is applied to.
						CurrencyManager cm =
							(CurrencyManager)BindingContext[DataSource, displayMemberWithoutProp];
						PropertyDescriptorCollection filteredItemProperties = 
							cm.GetItemProperties();

						PropertyDescriptor pd =
							filteredItemProperties.Find(displayMemberProp, false);

						// An unknown property name raises an ArgumentException rather than falling
						// back to ToString.
						if(pd == null)
						{
							throw new ArgumentException("DataMember could be found in the DataSource.");
					
						}
				
						// The value is read from the manager's list, which is the related child
						// list when a navigation path was given.
						object filterValue = pd.GetValue(cm.List[index]);
						s = filterValue.ToString();
					}
				}
			}
			return s;
		}

		internal void ForceUpdate()
		{
			// Redraws the hot arrow only while focus is inside; otherwise it does nothing.
			using (Graphics g = CreateGraphics())
			{
				if (ContainsFocus)
					DrawComboBoxArrowSelected(g, false);
			}
		}

		internal void DrawComboBoxBorder(Graphics g, Color color)
		{ 
			// highlighted is decided from the requested colour before any override below changes
			// it. Callers pass BorderColor to mean "highlight" and BackColor to mean "hide".
			if (color.Equals(BorderColor))
				highlighted = true;
			else
				highlighted = false;

			// With hot tracking off, an enabled unfocused control never shows a highlight border,
			// even when BorderColor was requested.
			if (disableHotTracking && (!ContainsFocus) && Enabled)
			{
				color = BackColor;
			}

			// This runs after the hot-tracking rule, so a fixed custom border replaces the hidden
			// BackColor border when unfocused.
			if (!ContainsFocus && FixedBorder && Enabled)
			{
				color = customBorderColor;
			}

			// Office2003 and XPTheme override the colour for a highlighted border (with hot
			// tracking on) or a focused one (with it off). They use the dark gripper colour and
			// SystemColors.Highlight respectively.
			if ((highlighted && visualStyle == VisualStyle.Office2003 && !disableHotTracking) || 
				(visualStyle == VisualStyle.Office2003 && disableHotTracking && ContainsFocus))
			{
				color = SharpLibrary.General.ColorUtil.Office2003DarkGripper;
			}
			else if ((highlighted && visualStyle == VisualStyle.XPTheme && !disableHotTracking) || 
				(visualStyle == VisualStyle.XPTheme && disableHotTracking && ContainsFocus))
			{
				color = SystemColors.Highlight;
			}

			// A disabled control with rounded corners always uses DisableBorderColor for the
			// outline, whatever colour was resolved above.
			if (drawRoundedCorners)
			{
				Color borderColor = color;
				Color innerColor = BackColor;
				if (!this.Enabled)
					borderColor = DisableBorderColor;

				DrawRoundedControl(g, borderColor, innerColor);
			}
			else
			{
				DrawInnerBorder(g, color); 
			}
		}

		private void DrawRoundedControl(Graphics g, Color borderColor, Color innerColor)
		{
			// The corner pixels outside the rounded outline are filled with the parent's colour.
			// It falls back to SystemColors.Control when there is no parent and skips transparent
			// parents to reach an opaque ancestor.
			Color parentBackColor = SystemColors.Control;

			if (Parent != null)
			{
				if (Parent.BackColor == Color.Transparent && Parent.Parent != null)
				{
					Control tmpParent = Parent;
					while (tmpParent.BackColor == Color.Transparent && Parent.Parent != null)
					{
						tmpParent = tmpParent.Parent;
					}
					parentBackColor = tmpParent.BackColor;
				}
				else
					parentBackColor = Parent.BackColor;
			}

			// The last argument, 2, is passed through unchanged to
			// DrawUtil.DrawRoundedControlBorders.
			SharpLibrary.General.DrawUtil.DrawRoundedControlBorders(this, g, parentBackColor, 
				borderColor, innerColor, 2);
		}

		private void DrawInnerBorder(Graphics g, Color innerBorderColor)
		{ 
            // The outermost one-pixel frame covers the full client rectangle in the resolved
            // border colour.
            using (Pen pen = new Pen(new SolidBrush(innerBorderColor), 1))
            {
                g.DrawRectangle(pen, ClientRectangle.Left, ClientRectangle.Top,
                    ClientRectangle.Width - 1, ClientRectangle.Height - 1);
            }
 
			// The two inner rectangles repaint the next two pixel rings in BackColor and stop
			// short of the arrow strip. For example, with width 120 and a 17-pixel scrollbar
			// width, their right edges fall at x=104 and x=100.
			using (Pen pen = new Pen(BackColor))
			{
				g.DrawRectangle(pen, ClientRectangle.Left + 1, ClientRectangle.Top + 1,
					ClientRectangle.Width - SystemInformation.VerticalScrollBarWidth,
					ClientRectangle.Height - 3);

				g.DrawRectangle(pen, ClientRectangle.Left + 2, ClientRectangle.Top + 2,
					ClientRectangle.Width - SystemInformation.VerticalScrollBarWidth - 5,
					ClientRectangle.Height - 5);
			}
		}

		internal void DrawComboBoxArrowNormal(Graphics g, bool disable)
		{
			int left, top, width, height; 
			int arrowLeftOffset = 0;
			CalculateArrowBoxCoordinates(out left, out top,
				out width, out height);

			int mtop;
			// The strip cleared left of the arrow is the scrollbar width minus the arrow width, at
			// least 1. For example, 17-13 gives 4, so the fill starts 4 pixels left of the arrow
			// box and covers 17 pixels.
			int mwidth = SystemInformation.VerticalScrollBarWidth - width;
			if (mwidth < 0)
				mwidth = 1;

			if (Enabled)
			{
				if (drawRoundedCorners)
				{
					using (Brush brush = new SolidBrush(BackColor))
					{
						g.FillRectangle(brush,
							new Rectangle(left - mwidth, top - 1,
							SystemInformation.VerticalScrollBarWidth + 1, height + 2));
					}
				}
				else
				{
					mtop = 2;
					using (Brush brush = new SolidBrush(BackColor))
					{
						g.FillRectangle(brush,
							new Rectangle(left - mwidth, top - mtop,
							SystemInformation.VerticalScrollBarWidth, height + (mtop * 2)));
					}
				}
			}

			// With a fixed border and square corners, the top and bottom border rows over the
			// arrow strip are redrawn, because the clear above painted over them.
			if (FixedBorder && Enabled && !drawRoundedCorners)
			{
				using (Pen pen = new Pen(customBorderColor))
				{
					g.DrawLine(pen,
						new System.Drawing.Point(ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, ClientRectangle.Top),
						new System.Drawing.Point(ClientRectangle.Right, ClientRectangle.Top));
					g.DrawLine(pen,
						new System.Drawing.Point(ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, ClientRectangle.Bottom - 1),
						new System.Drawing.Point(ClientRectangle.Right, ClientRectangle.Bottom - 1));
				}
			}

			// With the XP style and themes enabled, the themed arrow is drawn one pixel larger
			// than the box on every side, and no custom glyph is drawn.
			if (visualStyle == VisualStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled())
			{
				DrawState drawState = DrawState.Normal; 
				if (disable)
				{
					drawState = DrawState.Disable;  
				}
				if (drawRoundedCorners)
				{
					DrawXPThemedComboBox(g, new Rectangle(left - 1, top - 1, width + 2, height + 2), drawState); 
				}
				else
				{
					DrawXPThemedComboBox(g, new Rectangle(left - 1, top - 1, width + 2, height + 2), drawState); 
				}
			}
			else
			{
				if (!disable)
				{
					// The erase call clears the arrow box to BackColor before the normal-state
					// fill is drawn over it.
					DrawComboBoxArrowSelected(g, true);

					if (visualStyle == VisualStyle.Office2003)
					{
						if (drawRoundedCorners)
						{
							SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g,
								new Rectangle(left, top, width, height), 
								LinearGradientMode.Vertical,
								ButtonState.Normal);
						}
						else
						{
							SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g,
								new Rectangle(left + 1, top - 1, width, height + 2), 
								LinearGradientMode.Vertical,
								ButtonState.Normal);
							// Fills that start at left+1 set the offset to 1 so the glyph stays
							// centred in the shifted fill.
							arrowLeftOffset = 1;
						}
					}
					else if (drawArrowHighlightedOnFixedBorder && FixedBorder && visualStyle == VisualStyle.Standard)
					{
						if (drawRoundedCorners)
						{
							using (Brush brush = new SolidBrush(DropDownArrowAreaHotColor))
							{
								g.FillRectangle(brush, left, top, width, height);
							}
							using (Pen pen = new Pen(customBorderColor))
							{
								//colorBorder = 1 width wider than BackColor border
								g.DrawRectangle(pen, left, top, width - 1, height - 1);
							}
						}
						else
						{
							using (Brush brush = new SolidBrush(DropDownArrowAreaHotColor))
							{
								g.FillRectangle(brush, left, top - 1, width + 1, height + 2);
							}
							arrowLeftOffset = 1;
							using (Pen pen = new Pen(customBorderColor))
							{
								//colorBorder = 1 width wider than BackColor border
								g.DrawLine(pen, left, top - 1, left, top + height);
							}
						}
					}
					else
					{
						if (drawRoundedCorners)
						{
							using (Brush brush = new SolidBrush(DropDownArrowAreaNormalColor))
							{
								g.FillRectangle(brush, left, top, width, height);
							}
						}
						else
						{
							using (Brush brush = new SolidBrush(DropDownArrowAreaNormalColor))
							{
								g.FillRectangle(brush, left + 1, top - 1, width, height + 2);
							}
							arrowLeftOffset = 1;
						}
					}
				}
				else
				{
					// The disabled arrow uses the Control system colour for Office2003 and
					// DropDownArrowAreaNormalColor otherwise, then a glyph in ArrowDisableColor.
					if (visualStyle == VisualStyle.Office2003)
					{
						if (drawRoundedCorners)
						{
							g.FillRectangle(System.Drawing.SystemBrushes.Control,
								left, top, width, height); 
						}
						else
						{
							g.FillRectangle(System.Drawing.SystemBrushes.Control,
								left + 1, top - 1, width, height + 2); 
							arrowLeftOffset = 1;
						}
					}
					else
					{
						if (drawRoundedCorners)
						{
							using (Brush brush = new SolidBrush(DropDownArrowAreaNormalColor))
							{
								g.FillRectangle(brush, left, top, width, height);
							}
						}
						else
						{
							using (Brush brush = new SolidBrush(DropDownArrowAreaNormalColor))
							{
								g.FillRectangle(brush, left + 1, top - 1, width, height + 2);
							}
							arrowLeftOffset = 1;
						}
					}
				}

				DrawArrowGlyph(g, disable, arrowLeftOffset); 
			}
		}

		internal void DrawComboBoxArrowSelected(Graphics g, bool erase)
		{ 
			int left, top, width, height; 
			CalculateArrowBoxCoordinates(out left, out top, 
				out width, out height);
 
			if (this.Enabled)
			{
				int mtop;
				// Same strip clearing as DrawComboBoxArrowNormal, but with a one-pixel vertical
				// margin instead of two for square corners.
				int mwidth = SystemInformation.VerticalScrollBarWidth - width;
				if (mwidth < 0)
					mwidth = 1;

				if (drawRoundedCorners)
				{
					using (Brush brush = new SolidBrush(BackColor))
					{
						g.FillRectangle(brush,
							new Rectangle(left - mwidth, top - 1,
							SystemInformation.VerticalScrollBarWidth + 1, height + 2));
					}
				}
				else
				{
					mtop = 1;
					using (Brush brush = new SolidBrush(BackColor))
					{
						g.FillRectangle(brush,
							new Rectangle(left - mwidth, top - mtop,
							SystemInformation.VerticalScrollBarWidth, height + (mtop * 2)));
					}
				}
			}

			int arrowLeftOffset = 0;

			// With erase set, everything below is skipped and the box is filled with BackColor
			// before the normal glyph is drawn.
			if (!erase)
			{
				// A dropped-down list gets the pressed look and returns early. The glyph is drawn
				// inside this branch for non-XP styles only.
				if (DroppedDown)
				{
					// This separate Graphics receives the pressed fill, outline and glyph, while
					// themed and Office2003 gradients are drawn on the caller's g.
					Graphics gr = CreateGraphics(); 
					if (visualStyle == VisualStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled())
					{
						DrawXPThemedComboBox(g, new Rectangle(left - 1, top - 1, width + 2, height + 2), DrawState.Pressed);
					}
					else
					{
						if (visualStyle == VisualStyle.Office2003)
						{
							if (drawRoundedCorners)
							{
								SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g,
									new Rectangle(left, top, width, height), 
									LinearGradientMode.Vertical,
									ButtonState.Pushed);
							}
							else
							{
								SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g,
									new Rectangle(left, top - 1, width + 1, height + 2), 
									LinearGradientMode.Vertical,
									ButtonState.Pushed);
								arrowLeftOffset = 1;
							}
						}
						else
						{
							if (drawRoundedCorners)
							{
								using (Brush brush = new SolidBrush(DropDownArrowAreaPressedColor))
								{
									gr.FillRectangle(brush, new Rectangle(left, top, width, height));
								}
							}
							else
							{
								using (Brush brush = new SolidBrush(DropDownArrowAreaPressedColor))
								{
									gr.FillRectangle(brush, left, top - 1, width + 1, height + 2);
								}
								arrowLeftOffset = 1;
							}
						}
						Color color = BorderColor;

						if (visualStyle == VisualStyle.Office2003)
							color = SharpLibrary.General.ColorUtil.Office2003DarkGripper;

						if (drawRoundedCorners)
						{
							using (Pen pen = new Pen(color))
							{
								gr.DrawRectangle(pen, left, top, width - 1, height - 1);
							}
						}
						else
						{
							using (Pen pen = new Pen(color))
							{
								gr.DrawRectangle(pen, left, top - 2, width + 2, height + 3);
							}
						}

						DrawArrowGlyph(gr, false, arrowLeftOffset);
					}
					gr.Dispose(); 
					// Marks that the pressed state has been drawn; the method returns without
					// reaching the shared glyph call at the end.
					forceUpdate = true; 
					return;
				}
				else
				{
					// With hot tracking off and focus elsewhere, the arrow keeps its resting look
					// even when the mouse is over it. A fixed border adds the custom-colour edge
					// and the optional highlight fill.
					if (disableHotTracking && (!ContainsFocus) && Enabled)
					{
						if (visualStyle == VisualStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled())
						{
							if (drawRoundedCorners)
							{
								DrawXPThemedComboBox(g, new Rectangle(left - 1, top - 1, width + 2, height + 2), DrawState.Normal);
								return;
							}
							else
							{
								DrawXPThemedComboBox(g, new Rectangle(left - 1, top - 1, width + 2, height + 2), DrawState.Normal);
								return;
							}
						}
						else
						{
							if (visualStyle == VisualStyle.Office2003)
							{
								if (drawRoundedCorners)
								{
									SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g,
										new Rectangle(left, top, width, height), 
										LinearGradientMode.Vertical,
										ButtonState.Normal);
								}
								else
								{
									SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g,
										new Rectangle(left + 1, top - 1, width + 1, height + 2), 
										LinearGradientMode.Vertical,
										ButtonState.Normal);
									arrowLeftOffset = 1;

									if (FixedBorder)
									{
										using (Pen pen = new Pen(customBorderColor))
										{
											g.DrawLine(pen, left + width + 1, top - 1, left + width + 1, top + height);
										}
									}
								}
							}
							else if (drawArrowHighlightedOnFixedBorder && FixedBorder && visualStyle == VisualStyle.Standard)
							{
								if (drawRoundedCorners)
								{
									using (Brush brush = new SolidBrush(DropDownArrowAreaHotColor))
									{
										g.FillRectangle(brush, left, top, width, height);
									}
									using (Pen pen = new Pen(customBorderColor))
									{
										//colorBorder = 1 width wider than BackColor border
										g.DrawRectangle(pen, left, top, width - 1, height - 1);
									}
								}
								else
								{
									using (Brush brush = new SolidBrush(DropDownArrowAreaHotColor))
									{
										g.FillRectangle(brush, left, top - 1, width + 1, height + 2);
									}
									arrowLeftOffset = 1;
									using (Pen pen = new Pen(customBorderColor))
									{
										//colorBorder = 1 width wider than BackColor border
										g.DrawLine(pen, left, top - 1, left, top + height);
									}
								}
							}
							else
							{
								if (drawRoundedCorners)
								{
									using (Brush brush = new SolidBrush(DropDownArrowAreaNormalColor))
									{
										g.FillRectangle(brush, left, top, width, height);
									}
								}
								else
								{
									using (Brush brush = new SolidBrush(DropDownArrowAreaNormalColor))
									{
										g.FillRectangle(brush, left + 1, top - 1, width, height + 2);
									}
									arrowLeftOffset = 1;
								}
							}

							// The top and bottom rows over the arrow strip are redrawn in the
							// custom border colour, or in BackColor when none is set. Office2003
							// without a fixed border instead frames the arrow box in BackColor.
							Color colorBorder = customBorderColor;
							if (colorBorder == Color.Empty)
								colorBorder = BackColor;

							if (visualStyle == VisualStyle.Office2003 && !FixedBorder)
							{
								colorBorder = BackColor;

								using (Pen pen = new Pen(colorBorder))
								{
									g.DrawRectangle(pen, left - 1, top - 2, width + 2, height + 3);
								}
							}
							else if (!drawRoundedCorners)
							{
								using (Pen pen = new Pen(colorBorder))
								{
									g.DrawLine(pen,
										new System.Drawing.Point(ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, ClientRectangle.Top),
										new System.Drawing.Point(ClientRectangle.Right, ClientRectangle.Top));
									g.DrawLine(pen,
										new System.Drawing.Point(ClientRectangle.Right - SystemInformation.VerticalScrollBarWidth - 2, ClientRectangle.Bottom - 1),
										new System.Drawing.Point(ClientRectangle.Right, ClientRectangle.Bottom - 1));
								}
							}
						}
					}
					else
					{
						// Hot look: the themed arrow in its hot state, or a flat Office2003
						// gradient or DropDownArrowAreaHotColor fill framed in BorderColor, or the
						// gripper colour for Office2003.
						if (visualStyle == VisualStyle.XPTheme && WindowsAPI.IsWindowsXPThemeEnabled())
						{
							DrawXPThemedComboBox(g, new Rectangle(left - 1, top - 1, width + 2, height + 2), DrawState.Hot);
							return;
						}
						else
						{
							if (visualStyle == VisualStyle.Office2003)
							{
								if (drawRoundedCorners)
								{
									SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g,
										new Rectangle(left, top, width, height), 
										LinearGradientMode.Vertical,
										ButtonState.Flat);
								}
								else
								{
									SharpLibrary.General.DrawUtil.DrawOffice2003GradientBackground(g,
										new Rectangle(left, top - 1, width + 1, height + 2), 
										LinearGradientMode.Vertical,
										ButtonState.Flat);
									arrowLeftOffset = 1;
								}
							}
							else
							{
								if (drawRoundedCorners)
								{
									using (Brush brush = new SolidBrush(DropDownArrowAreaHotColor))
									{
										g.FillRectangle(brush, 
											new Rectangle(left, top, width, height));
									}
								}
								else
								{
									using (Brush brush = new SolidBrush(DropDownArrowAreaHotColor))
									{
										g.FillRectangle(brush, left, top - 1, width + 1, height + 2);
									}
									arrowLeftOffset = 1;
								}
							}
							Color color = BorderColor;

							if (visualStyle == VisualStyle.Office2003)
								color = SharpLibrary.General.ColorUtil.Office2003DarkGripper;

							if (drawRoundedCorners)
							{
								using (Pen pen = new Pen(color))
								{
									g.DrawRectangle(pen, left, top, width - 1, height - 1);
								}
							}
							else
							{
								using (Pen pen = new Pen(color))
								{
									g.DrawRectangle(pen, left, top - 2, width + 2, height + 3);
								}
							}
						}
					}
				}
			}
			else
			{
				using (Brush brush = new SolidBrush(this.BackColor))
				{
					// Erasing fills the box one pixel larger on every side with BackColor, leaving
					// the glyph below as the only mark.
					g.FillRectangle(brush,
						left - 1, top - 1, width + 2, height + 2);
				}
			}
			DrawArrowGlyph(g, false, arrowLeftOffset);
		}

        private void DrawXPThemedComboBox(Graphics g, Rectangle bounds, DrawState drawState)
		{
			// Opens theme data only once and reuses it until WM_THEMECHANGED or the finalizer
			// closes it.
			if ((hTheme == IntPtr.Zero) && (hTheme == IntPtr.Zero))
			{
				hTheme = UxTheme.OpenThemeData(Handle, "COMBOBOX");
			}
			// If theme data cannot be opened, nothing is drawn, so the arrow area keeps whatever
			// was painted before.
			if (hTheme == IntPtr.Zero)
			{
				return;
			}
			UxTheme.DrawThemedComboBoxArrow(hTheme, g, bounds, drawState);
		}

		internal void PassMsg(ref Message m)
		{
			bool passMsg = true;
			// Forwards a message to this control's WndProc. At design time, a left button press is
			// forwarded only when it lands in the arrow box, so clicks on the text area do not
			// reach the control.
			if (DesignMode)
			{
				if (m.Msg == 0x0201) //WM_LBUTTONDOWN
				{
					Point p;
					p = WindowsAPI.GetPointFromLPARAM((int)m.LParam);

					Rectangle rect = ClientRectangle;
					// The same geometry as CalculateArrowBoxCoordinates with square corners. For
					// example, a 120x21 client area gives a box at (105,2) of size 13x17.
					Rectangle rectArrow = new Rectangle(
						rect.Right - arrowWidth - 2,
						rect.Top + 2,
						arrowWidth, 
						rect.Height - 4);

					if (!rectArrow.Contains(p))
						passMsg = false;
				}
			}

			if (passMsg)
				WndProc(ref m);
		}

		#endregion //Private Methods
	}

	#endregion //ComboBoxBase
}
