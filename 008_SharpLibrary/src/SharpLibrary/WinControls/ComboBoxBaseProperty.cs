/*
 * Names each ComboBoxBase setting that reports its change; the handler gets the combo box and the
 * member, so a listener can react to that property alone.
 */
namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The ComboBoxBase properties that raise ComboBoxBasePropertyChange when changed.
	/// </summary>
	public enum ComboBoxBaseProperty
	{
		DisableBackColor,
		DrawArrowHighlightedOnFixedBorder,
		DrawRoundedCorners,
		EnhancedSelection,
		VisualStyle,
		CustomBorderColor,
		DisableHotTracking,
		SelectedItemColor,
		SelectedItemBorderColor,
		DropDownArrowAreaNormalColor,
		DropDownArrowAreaHotColor,
		BorderColor,
		DropDownArrowAreaPressedColor,
		DisableTextColor,
		DisableBorderColor,
		ArrowColor,
		ArrowDisableColor
	}

	public delegate void ComboBoxBasePropertyChangedEventHandler(ComboBoxBase comboBox, ComboBoxBaseProperty prop);
}
