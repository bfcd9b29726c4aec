/*
 * Holds the settings and item list for a popup menu as a designer-visible component, and builds a
 * PopupMenuWindow from them whenever the menu is shown or measured. Most setters raise
 * PropertyChange only when the stored value actually changes. Colors left at Color.Empty count as
 * unset: their getters substitute a system or ColorUtil color, and the ShouldSerialize/Reset pairs
 * let the designer persist only colors set explicitly. The current window is kept in menuWindow.
 * Show and GetMenuSize dispose it and build a new one, while Width and Height reuse it. A static
 * brush cache on PopupMenuWindow is cleared at construction, after Show and after Hide.
 */
using System;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using SharpLibrary.General;
using SharpLibrary.WinControls;
using SharpLibrary.Designers;
using SharpLibrary.Collections;

namespace SharpLibrary.Menus{
	[
	Designer(typeof(PopupMenuDesigner))]
	[
	DefaultEvent("Popup")]
	public class PopupMenu : Component{
		[
		Description("Raised when the menu popup up"),
		Category("PopupMenu Events"),
		]
		public event EventHandler Popup;
		[
		Description("Raised when the menu popup up"),
		Category("PopupMenu Events"),
		]
		public event EventHandler Close;
		[
		Description("Raised when a PopupMenuProperty changes"),
		Category("PopupMenu Events"),
		]
		public event PopupMenuPropertyChangeEventHandler PropertyChange;

		/// <summary>
		/// Created once in the constructor and never replaced, because MenuItems has no setter; the
		/// designer fills it through Content serialization.
		/// </summary>
		internal PopupMenuItemCollection menuItems;
		private Font font;
		private ImageListEx imageList;
		private PopupMenuStyle style;
		private LinearGradientMode gradientMode;
		private Bitmap backgroundBitmap;
		private bool enableBackgroundPainting;
		/// <summary>
		/// Each Color.Empty field below means "not set" for its getter. Color equality also
		/// compares how a color was made, so a transparent color from Color.FromArgb(0, 0, 0, 0) is
		/// not equal to Color.Empty and counts as an explicit value.
		/// </summary>
		private Color foreColor = Color.Empty;
		private Color backColor = Color.Empty;
		private Color stripeColor = Color.Empty;
		private Color selectedItemBorderColor = Color.Empty;
		private Color selectedItemColor = Color.Empty;
		private Color pressedItemColor = Color.Empty;
		private Color separatorColor = Color.Empty;
		private Color disableTextColor = Color.Empty;
		private Color arrowColor = Color.Empty;
		private Color frameOuterBorderColor = Color.Empty;
		private Color frameInnerBorderColor = Color.Empty;
		/// <summary>
		/// -1 is the initial value and matches the designer DefaultValue; nothing here checks it
		/// against MenuItems.Count.
		/// </summary>
		private int selectedIndex = -1;
		private int popupDelay = 400;
		private Color gradientStartColor = Color.Empty;
		private Color gradientEndColor = Color.Empty;
		private Color stripGradientStartColor = Color.Empty;
		private Color stripGradientEndColor = Color.Empty;
		private bool drawImagePopupEffect = true;

		[
		DefaultValue(null),
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Font for the menu items"),
		]
		public Font Font {
			// The fallback is read on each get and never stored, so an unset Font always reflects
			// the current system menu font.
			get {
				if (font == null)
					return SystemInformation.MenuFont;
				return font;
			}
			set {
				if (font != value) {
					font = value;
					OnPropertyChanged(PopupMenuProperty.Font);
				}
			}
		}
		[
		DefaultValue(null),
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Image list for the menu"),
		]
		public ImageListEx ImageList {
			get {
				return imageList;
			}
			set {
				if (imageList != value) {
					imageList = value;
					OnPropertyChanged(PopupMenuProperty.ImageList);
				}
			}
		}

		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description(" Text color for the menu items")
		]
		public Color ForeColor {
			get {
				// Because the default is substituted at read time, changing the system colors
				// changes an unset ForeColor without raising PropertyChange.
				if (foreColor == Color.Empty)
					return SystemColors.MenuText;
				return foreColor;
			}
			set {
				if (foreColor != value) {
					foreColor = value;
					OnPropertyChanged(PopupMenuProperty.ForeColor);
				}
			}
		}
		/// <summary>
		/// Found by name by the designer; only an explicitly set color is written out, and Reset
		/// returns the property to the system default.
		/// </summary>
		private bool ShouldSerializeForeColor() {
			return foreColor != Color.Empty;
		}
		private void ResetForeColor() {
			ForeColor = Color.Empty;
		}

		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Background color for the menu")
		]
		public Color BackColor {
			get {
				if (backColor == Color.Empty)
					return ColorUtil.VSNetBackgroundColor;
				return backColor;
			}
			set {
				if (backColor != value) {
					backColor = value;
					OnPropertyChanged(PopupMenuProperty.BackColor);
				}
			}
		}
		private bool ShouldSerializeBackColor() {
			return backColor != Color.Empty;
		}
		private void ResetBackColor() {
			BackColor = Color.Empty;
		}

		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Stripe color on the left for Visual Studio .NET style"),
		]
		public Color StripeColor {
			get {
				if (stripeColor == Color.Empty)
					return ColorUtil.VSNetControlColor;
				return stripeColor;
			}
			set {
				// Unlike the other color setters, this compares the resolved property rather than
				// the field. While the field is Empty, assigning the current VSNetControlColor
				// therefore changes nothing and raises no event, and assigning Color.Empty stores
				// Empty again and raises PropertyChange.
				if (StripeColor != value) {
					stripeColor = value;
					OnPropertyChanged(PopupMenuProperty.StripeColor);
				}
			}
		}
		private bool ShouldSerializeStripeColor() {
			return stripeColor != Color.Empty;
		}
		private void ResetStripeColor() {
			StripeColor = Color.Empty;
		}

		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Selected item color")
		]
		public Color SelectedItemBorderColor {
			get {
				if (selectedItemBorderColor == Color.Empty)
					return SystemColors.Highlight;
				return selectedItemBorderColor;
			}
			set {
				if (selectedItemBorderColor != value) {
					selectedItemBorderColor = value;
					OnPropertyChanged(PopupMenuProperty.SelectedItemBorderColor);
				}
			}
		}
		private bool ShouldSerializeSelectedItemBorderColor() {
			return selectedItemBorderColor != Color.Empty;
		}
		private void ResetSelectedItemBorderColor() {
			SelectedItemBorderColor = Color.Empty;
		}

		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Selected item border color"),
		]
		public Color SelectedItemColor {
			get {
				if (selectedItemColor == Color.Empty)
					return ColorUtil.VSNetSelectionColor;
				return selectedItemColor;
			}
			set {
				if (selectedItemColor != value) {
					selectedItemColor = value;
					OnPropertyChanged(PopupMenuProperty.SelectedItemColor);
				}
			}
		}
		private bool ShouldSerializeSelectedItemColor() {
			return selectedItemColor != Color.Empty;
		}
		private void ResetSelectedItemColor() {
			SelectedItemColor = Color.Empty;
		}

		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Pressed menu item color"),
		]
		public Color PressedItemColor {
			get {
				if (pressedItemColor == Color.Empty)
					return ColorUtil.VSNetPressedColor;
				return pressedItemColor;
			}
			set {
				if (pressedItemColor != value) {
					pressedItemColor = value;
					OnPropertyChanged(PopupMenuProperty.PressedItemColor);
				}
			}
		}
		private bool ShouldSerializePressedItemColor() {
			return pressedItemColor != Color.Empty;
		}
		private void ResetPressedItemColor() {
			PressedItemColor = Color.Empty;
		}
		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Separator color"),
		]
		public Color SeparatorColor {
			get {
				if (separatorColor == Color.Empty)
					return SystemColors.ControlDark;
				return separatorColor;
			}
			set {
				if (separatorColor != value) {
					separatorColor = value;
					OnPropertyChanged(PopupMenuProperty.SeparatorColor);
				}
			}
		}
		private bool ShouldSerializeSeparatorColor() {
			return separatorColor != Color.Empty;
		}
		private void ResetSeparatorColor() {
			SeparatorColor = Color.Empty;
		}
		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Disable text color"),
		]
		public Color DisableTextColor {
			get {
				if (disableTextColor == Color.Empty)
					return SystemColors.GrayText;
				return disableTextColor;
			}
			set {
				if (disableTextColor != value) {
					disableTextColor = value;
					OnPropertyChanged(PopupMenuProperty.DisableTextColor);
				}
			}
		}
		private bool ShouldSerializeDisableTextColor() {
			return disableTextColor != Color.Empty;
		}
		private void ResetDisableTextColor() {
			DisableTextColor = Color.Empty;
		}
		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Arrow color"),
		]
		public Color ArrowColor {
			get {
				if (arrowColor == Color.Empty)
					return SystemColors.ControlText;
				return arrowColor;
			}
			set {
				if (arrowColor != value) {
					arrowColor = value;
					OnPropertyChanged(PopupMenuProperty.ArrowColor);
				}
			}
		}
		private bool ShouldSerializeArrowColor() {
			return arrowColor != Color.Empty;
		}
		private void ResetArrowColor() {
			ArrowColor = Color.Empty;
		}
		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Frame outer border color"),
		]
		public Color FrameOuterBorderColor {
			get {
				if (frameOuterBorderColor == Color.Empty)
					return SystemColors.ControlDarkDark;
				return frameOuterBorderColor;
			}
			set {
				if (frameOuterBorderColor != value) {
					frameOuterBorderColor = value;
					OnPropertyChanged(PopupMenuProperty.FrameOuterBorderColor);
				}
			}
		}
		private bool ShouldSerializeFrameOuterBorderColor() {
			return frameOuterBorderColor != Color.Empty;
		}
		private void ResetFrameOuterBorderColor() {
			FrameOuterBorderColor = Color.Empty;
		}
		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Frame inner border color"),
		]
		public Color FrameInnerBorderColor {
			get {
				if (frameInnerBorderColor == Color.Empty)
					return ColorUtil.VSNetBackgroundColor;
				return frameInnerBorderColor;
			}
			set {
				if (frameInnerBorderColor != value) {
					frameInnerBorderColor = value;
					OnPropertyChanged(PopupMenuProperty.FrameInnerBorderColor);
				}
			}
		}
		private bool ShouldSerializeFrameInnerBorderColor() {
			return frameInnerBorderColor != Color.Empty;
		}
		private void ResetFrameInnerBorderColor() {
			FrameInnerBorderColor = Color.Empty;
		}
		
		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Gradient start color when using the Gradient style"),
		]
		public Color GradientStartColor {
			get {
				if (gradientStartColor == Color.Empty)
					return Color.FromArgb(128, 128, 255);
				return gradientStartColor;
			}
			set {
				if (gradientStartColor != value) {
					gradientStartColor = value;
					OnPropertyChanged(PopupMenuProperty.GradientStartColor);
				}
			}
		}
		private bool ShouldSerializeGradientStartColor() {
			return gradientStartColor != Color.Empty;
		}
		private void ResetGradientStartColor() {
			GradientStartColor = Color.Empty;
		}
		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Gradient end color when using the Gradient style"),
		]
		public Color GradientEndColor {
			get {
				if (gradientEndColor == Color.Empty)
					return Color.White;
				return gradientEndColor;
			}
			set {
				if (gradientEndColor != value) {
					gradientEndColor = value;
					OnPropertyChanged(PopupMenuProperty.GradientEndColor);
				}
			}
		}
		private bool ShouldSerializeGradientEndColor() {
			return gradientEndColor != Color.Empty;
		}
		private void ResetGradientEndColor() {
			GradientEndColor = Color.Empty;
		}
		
		
		
		[
		DefaultValue(PopupMenuStyle.VisualStudio),
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("PopupMenuStyle"),
		]
		public PopupMenuStyle Style {
			get {
				return style;
			}
			// Raises PropertyChange on every assignment, even when the value is the same, because
			// there is no equality check here.
			set {
				style = value;
				OnPropertyChanged(PopupMenuProperty.Style);
			}
		}
					
		[
		DefaultValue(-1),
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Currently selected item"),
		]
		public int SelectedIndex {
			get {
				return selectedIndex;
			}
			// Any int is accepted, including values beyond the item count or below -1.
			set {
				if (selectedIndex != value) {
					selectedIndex = value;
					OnPropertyChanged(PopupMenuProperty.SelectedIndex);
				}
			}
		}

		[
		DefaultValue(400),
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Delay to popup a sub menu"),
		]
		public int PopupDelay {
			get {
				return popupDelay;
			}
			// No range check, so zero or negative values are stored as given.
			set {
				if (popupDelay != value) {
					popupDelay = value;
					OnPropertyChanged(PopupMenuProperty.PopupDelay);
				}
			}
		}

		/// <summary>
		/// LinearGradientMode.Horizontal is the enum's zero value, so the uninitialized field
		/// already matches this DefaultValue.
		/// </summary>
		[
		DefaultValue(LinearGradientMode.Horizontal),
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("LinearGradientMode"),
		]
		public LinearGradientMode GradientMode {
			get {
				return gradientMode;
			}
			set {
				if (gradientMode != value) {
					gradientMode = value;
					OnPropertyChanged(PopupMenuProperty.GradientMode);
				}
			}
		}
		
		[
		DefaultValue(null),
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Background bitmap"),
		]
		public Bitmap BackgroundBitmap {
			get {
				return backgroundBitmap;
			}
			set {
				if (backgroundBitmap != value) {
					backgroundBitmap = value;
					OnPropertyChanged(PopupMenuProperty.BackgroundBitmap);
				}
			}
		}

				
		[
		DefaultValue(false),
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Allows to disable the painting of the background for optimized painting"),
		]
		public bool EnableBackgroundPainting{
			get {
				return enableBackgroundPainting;
			}
			set {
				if (enableBackgroundPainting != value) {
					enableBackgroundPainting = value;
					OnPropertyChanged(PopupMenuProperty.EnableBackgroundPainting);
				}
			}
		}
		


		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("The gradient start color use to paint the strip gradient on the left of the menu"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		]
		public Color StripGradientStartColor {
			// While unset, each read calls GetStripGradientStartColor, which asks DrawUtil for the
			// Office 2003 gradient in the Normal state and so follows it.
			get {
				if (stripGradientStartColor == Color.Empty) {
					return GetStripGradientStartColor();
				}
				return stripGradientStartColor;
			}
			set {
				if (stripGradientStartColor != value) {
					stripGradientStartColor = value;
					OnPropertyChanged(PopupMenuProperty.StripGradientStartColor);
				}
			}
		}
		private bool ShouldSerializeStripGradientStartColor() {
			return stripGradientStartColor != Color.Empty;
		}
		private void ResetStripGradientColor() {
			StripGradientStartColor = Color.Empty;
		}
		
		
		[
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("The gradient end color use to paint the strip gradient on the left of the menu"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		]
		public Color StripGradientEndColor {
			get {
				// Same scheme as StripGradientStartColor, but this takes the end color of the same
				// DrawUtil gradient pair.
				if (stripGradientEndColor == Color.Empty) {
					return GetStripGradientEndColor();
				}
				return stripGradientEndColor;
			}
			set {
				if (stripGradientEndColor != value) {
					stripGradientEndColor = value;
					OnPropertyChanged(PopupMenuProperty.StripGradientEndColor);
				}
			}
		}
		private bool ShouldSerializeStripGradientEndColor() {
			return (stripGradientEndColor != Color.Empty);
		}
		private void ResetStripGradientEndColor() {
			StripGradientEndColor = Color.Empty;
		}
		
		[
		DefaultValue(true),
		Localizable(true),
		Category("PopupMenu Properties"),
		Description("Draw the icon images with a popup effect by drawing the image twice, the second one with an offset"),
		]
		public bool DrawImagePopupEffect{
			get {
				return drawImagePopupEffect;
			}
			set {
				if (drawImagePopupEffect != value) {
					drawImagePopupEffect = value;										
					OnPropertyChanged(PopupMenuProperty.DrawImagePopupEffect);
				}	
			}
		}

		


		/// <summary>
		/// The static brush cache is shared by every PopupMenuWindow, so creating any menu clears
		/// it for all of them.
		/// </summary>
		public PopupMenu(){
			menuItems = new PopupMenuItemCollection();
			PopupMenuWindow.cachedOffice2003Brush = null;
		}
		/// <summary>
		/// Handlers receive the changed PopupMenuProperty rather than EventArgs; with no
		/// subscribers the change is silent.
		/// </summary>
		protected virtual void OnPropertyChanged(PopupMenuProperty property) {
			if (PropertyChange != null) {
				PropertyChange(this, property);
			}
		}
		protected virtual void OnPopup(){
			if(Popup!=null)
				Popup(this,EventArgs.Empty);
		}
		protected virtual void OnClose(){
			if(Close!=null)
				Close(this,EventArgs.Empty);
		}
		
		[
		Category("PopupMenu Properties"),
		Localizable(true),
		Editor(typeof(PopupMenuItemCollectionEditor), typeof(UITypeEditor)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		Description("PopupMenuItem sub menus"),
		]
		public PopupMenuItemCollection MenuItems {
			get {
				return menuItems;
			}
		}
		
		
		/// <summary>
		/// An earlier window is disposed before the new one is created, so at most one window per
		/// menu is kept in menuWindow. Popup is raised after the new window is constructed but
		/// before it is shown, and the brush cache is cleared only after Show returns.
		/// </summary>
		public void Show(Control parentControl, Point pos){
			
			if (menuWindow != null) {
				menuWindow.Dispose();
			}
			menuWindow = new PopupMenuWindow(this);
				
			OnPopup();
			menuWindow.Show(parentControl, pos);
			PopupMenuWindow.cachedOffice2003Brush = null;
		}
	
		/// <summary>
		/// Like Show, this always disposes any existing window and builds a fresh one just to
		/// measure it, so calling it while the menu is showing replaces the visible window's
		/// object.
		/// </summary>
		public Size GetMenuSize() {
			if (menuWindow != null) {
				menuWindow.Dispose();
			}
			menuWindow = new PopupMenuWindow(this);
			return menuWindow.GetMenuSize();
		}
		
		/// <summary>
		/// The window is hidden but neither disposed nor set to null, so IsShowing then relies on
		/// its Visible flag. Close is raised whenever a window exists, even if it was already
		/// hidden.
		/// </summary>
		public void Hide(){
			if(menuWindow!=null){
				menuWindow.HideMenu();
				OnClose();	
				PopupMenuWindow.cachedOffice2003Brush = null;
			}
		}
		
		public bool IsShowing(){
			// Returns false before the first Show, GetMenuSize, Width or Height call, because no
			// window exists yet.
			return menuWindow != null && menuWindow.Visible;
		}
		
		[
		Browsable(false)
		]
		public int Width {
			// Creates a window lazily if none exists but, unlike GetMenuSize, keeps an existing
			// one. CalculateDimensions runs on every read, so reading Width and then Height
			// calculates twice.
			get {
				if (menuWindow == null) {
					menuWindow = new PopupMenuWindow(this);
				}
				int width, height;
				menuWindow.CalculateDimensions(out width, out height);
				return width;
			}
		}
		
		[
		Browsable(false)
		]
		public int Height {
			get {
				if (menuWindow == null) {
					menuWindow = new PopupMenuWindow(this);
				}
				int width, height;
				menuWindow.CalculateDimensions(out width, out height);
				return height;
			}
		}
		
		
		/// <summary>
		/// A link back to an owning menu item; nothing in this class sets or reads it besides the
		/// accessor.
		/// </summary>
		private PopupMenuItem parentMenuItem;
		internal PopupMenuItem ParentMenuItem {
			get {
				return parentMenuItem;
			}
			set {
				parentMenuItem = value;
			}
		}

		
		/// <summary>
		/// Copies this menu's settings and its Popup and PropertyChange subscribers onto another
		/// menu. Because PropertyChange is copied before the color setters run, each color
		/// assignment that counts as a change fires the copied handlers with the target menu as
		/// sender. Colors pass their raw fields, so an unset color stays Color.Empty on the target
		/// and keeps using defaults. For example, with both stripe fields Empty, the target's
		/// StripeColor getter returns VSNetControlColor, which differs from Empty, so Empty is
		/// stored again and one PropertyChange event fires.
		/// </summary>
		internal void CopyProperties(PopupMenu menu) {
			menu.Popup = Popup;
			menu.PropertyChange = PropertyChange;
			// Font and imageList are written to the fields directly, so they raise no
			// PropertyChange on the target.
			menu.font = font;
			menu.imageList = imageList;
			menu.ForeColor = foreColor;
			menu.BackColor = backColor;
			menu.StripeColor = stripeColor;
			menu.SelectedItemBorderColor = selectedItemBorderColor;
			menu.SelectedItemColor = selectedItemColor;
			menu.PressedItemColor = pressedItemColor;
			menu.SeparatorColor = separatorColor;
			menu.DisableTextColor = disableTextColor;
			menu.ArrowColor = arrowColor;
			menu.FrameOuterBorderColor = frameOuterBorderColor;
			menu.FrameInnerBorderColor = frameInnerBorderColor;
			// From here on, values are written to the fields, bypassing the setters, so no events
			// are raised for them.
			menu.style = style;
			menu.popupDelay = popupDelay;
			menu.gradientStartColor = gradientStartColor;
			menu.gradientEndColor = gradientEndColor;
			menu.gradientMode = gradientMode;
			menu.backgroundBitmap = backgroundBitmap;
			menu.enableBackgroundPainting = enableBackgroundPainting;
			menu.drawImagePopupEffect = drawImagePopupEffect;
		}


		/// <summary>
		/// Replaced by Show and GetMenuSize, created lazily by Width and Height, and left in place
		/// by Hide.
		/// </summary>
		internal PopupMenuWindow menuWindow;

		/// <summary>
		/// Both helpers fetch the full begin/end pair from DrawUtil for ButtonState.Normal and
		/// discard the half they don't return.
		/// </summary>
		internal Color GetStripGradientStartColor() {
			Color begin, end;
			DrawUtil.GetOffice2003MenuBackgroundGradientColors(out begin, out end, ButtonState.Normal);
			return begin;
		}
		
		internal Color GetStripGradientEndColor() {
			Color begin, end;
			DrawUtil.GetOffice2003MenuBackgroundGradientColors(out begin, out end, ButtonState.Normal);
			return end;
		}
		
		
		/// <summary>
		/// Kept on the menu rather than on the window, so its value survives when Show or
		/// GetMenuSize replaces menuWindow. The accessors add no logic of their own.
		/// </summary>
		private bool skipNextMouseMoveMessage;		
		internal bool SkipNextMouseMoveMessage {
			get {
				return skipNextMouseMoveMessage;
			}
			set {
				skipNextMouseMoveMessage = value;
			}
		}

		
		
		/// <summary>
		/// Raises Close directly, without hiding the window or clearing the brush cache as Hide
		/// does. Callers outside the class need it because OnClose is protected.
		/// </summary>
		internal void FireClose() {
			OnClose();
		}
	}
}
