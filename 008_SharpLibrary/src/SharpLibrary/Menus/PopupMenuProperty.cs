/*
 * Names each PopupMenu property whose change is reported, and declares the handler that receives
 * the menu and the property that changed.
 */
namespace SharpLibrary.Menus
{
	/// <summary>
	/// The PopupMenu properties that raise PropertyChange when changed.
	/// </summary>
	public enum PopupMenuProperty
	{
		Style,
		Font,
		ForeColor,
		BackColor,
		DisableTextColor,
		ArrowColor,
		ImageList,
		SelectedIndex,
		SelectedItemColor,
		SelectedItemBorderColor,
		PressedItemColor,
		SeparatorColor,
		StripeColor,
		StripGradientEndColor,
		GradientStartColor,
		GradientEndColor,
		GradientMode,
		BackgroundBitmap,
		EnableBackgroundPainting,
		DrawImagePopupEffect,
		FrameInnerBorderColor,
		FrameOuterBorderColor,
		PopupDelay,
		StripGradientStartColor
	}

	/// <summary>
	/// The sender is typed as the PopupMenu itself, so a handler can read the new value from it
	/// directly.
	/// </summary>
	public delegate void PopupMenuPropertyChangeEventHandler(PopupMenu popupMenu, PopupMenuProperty prop);
}
