namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The themed button a check or radio mark is drawn as; the values are the theme's part ids.
	/// </summary>
	public enum ButtonType
	{
		RadioButton = 2,
		CheckBox = 3
	}

	/// <summary>
	/// The direction a triangular arrow glyph points to.
	/// </summary>
	public enum ArrowGlyph
	{
		Up,
		Down
	}

	/// <summary>
	/// How a bitmap is mirrored when drawn.
	/// </summary>
	public enum FlipType
	{
		None
	}

	/// <summary>
	/// The case a mask character is turned into; None keeps it as typed.
	/// </summary>
	public enum CaseMode
	{
		None,
		Upper,
		Lower
	}

	/// <summary>
	/// The check state of a tree node.
	/// </summary>
	public enum CheckedState
	{
		Indeterminate
	}

	public enum ClockHandsShape
	{
		StraightLine
	}

	/// <summary>
	/// The month a cell of a month grid belongs to.
	/// </summary>
	public enum DateType
	{
		CurrentMonth
	}

	/// <summary>
	/// The non-client frame of a ControlEx; its width in pixels is given by ControlEx.
	/// </summary>
	public enum BorderStyleEx
	{
		None,
		FixedSingle,
		Fixed3D,
		StaticEdge,
		ModalFrame,
		ThickFrame,
		RaisedFrame
	}

	public enum GroupBoxTextAlign
	{
		Left,
		Center,
		Right
	}

	/// <summary>
	/// How a drop-down window follows its resize grip: at once, or as a frame drawn until the
	/// mouse is let go.
	/// </summary>
	public enum DropDownResizeMode
	{
		Standard,
		Immediate,
		RubberBanding
	}

	/// <summary>
	/// The click inside a drop-down window that closes it.
	/// </summary>
	public enum DropDownCloseMode
	{
		None,
		Click,
		DoubleClick,
		LeftClick,
		RightClick
	}

	public enum PopupMenuStyle
	{
		VisualStudio,
		Office2003
	}

	public enum FontType
	{
		None,
		TrueType,
		OpenType,
		Raster,
		Device
	}

	/// <summary>
	/// The splitter cursors, in the order of their index; each is the embedded resource
	/// "SharpLibrary.Resources.&lt;name&gt;.cur".
	/// </summary>
	public enum CursorNames
	{
		ExpandLeftSpl,
		ExpandRightSpl,
		ExpandUpSpl,
		ExpandDownSpl,
		DragLeft,
		DragRight,
		DragUp,
		DragDown,
		MoveLeft,
		MoveRight,
		MoveUp,
		MoveDown
	}

	/// <summary>
	/// The kind of drop-down a tool bar item holds.
	/// </summary>
	public enum Choice
	{
		None,
		Text,
		Check,
		Color,
		Drive,
		Font,
		Image
	}

	/// <summary>
	/// The kind of control a tool bar item holds.
	/// </summary>
	public enum ControlChoice
	{
		None,
		TextBoxEx,
		CheckBoxEx,
		RadioButtonEx,
		NumericUpDownEx,
		DomainUpDownEx,
		HSkinnedSlider,
		ProgressBarEx
	}
}
