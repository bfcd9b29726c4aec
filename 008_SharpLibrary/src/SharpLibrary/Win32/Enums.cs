using System;

namespace SharpLibrary.Win32
{
	/// <summary>
	/// Formatting flags of DrawText (DT_*); TextFormatFlags has the same values.
	/// </summary>
	[Flags]
	public enum DrawTextFormatFlags
	{
		DT_CENTER = 0x1,
		DT_RIGHT = 0x2,
		DT_VCENTER = 0x4,
		DT_BOTTOM = 0x8,
		DT_WORDBREAK = 0x10,
		DT_SINGLELINE = 0x20,
		DT_CALCRECT = 0x400,
		DT_NOPREFIX = 0x800,
		DT_MODIFYSTRING = 0x10000,
		DT_WORD_ELLIPSIS = 0x40000
	}

	public enum BackgroundMode
	{
		TRANSPARENT = 1
	}

	public enum WindowsHookCodes
	{
		WH_MOUSE = 7
	}

	[Flags]
	public enum RedrawWindowFlags
	{
		Invalidate = 0x1,
		AllChildren = 0x80,
		Allchildren = AllChildren,
		EraseNow = 0x200,
		Erasenow = EraseNow
	}

	[Flags]
	public enum SetWindowPosFlags
	{
		SWP_NOSIZE = 0x1,
		SWP_NOMOVE = 0x2,
		SWP_NOZORDER = 0x4,
		SWP_NOACTIVATE = 0x10,
		SWP_FRAMECHANGED = 0x20
	}

	[Flags]
	public enum ChildFromPointFlags
	{
		CWP_SKIPINVISIBLE = 0x1
	}

	[Flags]
	public enum TreeViewHitTestFlags
	{
		TVHT_ONITEMBUTTON = 0x10,
		TVHT_ONITEMSTATEICON = 0x40
	}

	[Flags]
	public enum ImageListDrawFlags
	{
		ILD_NORMAL = 0x0,
		ILD_BLEND50 = 0x4
	}

	[Flags]
	public enum CommonControlInitFlags
	{
		ICC_BAR_CLASSES = 0x4,
		ICC_COOL_CLASSES = 0x400
	}

	public enum FontCharSet
	{
		DEFAULT_CHARSET = 1
	}

	public enum MouseActivateFlags
	{
		MA_NOACTIVATE = 3
	}

	/// <summary>
	/// The arrow of a spin (up-down) control.
	/// </summary>
	public enum SpinType
	{
		Up,
		Down
	}

	public enum WindowMessages
	{
		WM_CREATE = 0x0001,
		WM_PAINT = 0x000F,
		WM_LBUTTONDOWN = 0x0201,
		WM_LBUTTONUP = 0x0202
	}

	public class Msg
	{
		public const int WM_SETREDRAW = 0x000B;
	}

	public class NativeMethods
	{
		public const int WM_ACTIVATE = 0x0006;
		public const int WM_THEMECHANGED = 0x031A;
	}

	/// <summary>
	/// Combo box messages.
	/// </summary>
	public class MMessages
	{
		public const int CB_GETCOUNT = 0x0146;
		public const int CB_GETITEMDATA = 0x0150;
		public const int CB_SETITEMDATA = 0x0151;
	}

	public class HWND
	{
		public const int HWND_TOPMOST = -1;
	}

	public class ToolTipMessages
	{
		public const int TTM_ACTIVATE = 0x0401;
		public const int TTM_SETDELAYTIME = 0x0403;
		public const int TTM_WINDOWFROMPOINT = 0x0410;
		public const int TTM_TRACKACTIVATE = 0x0411;
		public const int TTM_TRACKPOSITION = 0x0412;
		public const int TTM_SETTIPBKCOLOR = 0x0413;
		public const int TTM_SETTIPTEXTCOLOR = 0x0414;
		public const int TTM_GETDELAYTIME = 0x0415;
		public const int TTM_SETMAXTIPWIDTH = 0x0418;
		public const int TTM_SETTITLEW = 0x0421;
		public const int TTM_ADDTOOLW = 0x0432;
		public const int TTM_DELTOOLW = 0x0433;
		public const int TTM_UPDATETIPTEXTW = 0x0439;
	}

	[Flags]
	public enum TooltipFlags
	{
		TTF_IDISHWND = 0x1,
		TTF_CENTERTIP = 0x2,
		TTF_RTLREADING = 0x4,
		TTF_SUBCLASS = 0x10,
		TTF_TRACK = 0x20,
		TTF_ABSOLUTE = 0x80,
		TTF_TRANSPARENT = 0x100
	}

	public enum ToolTipDelays
	{
		TTDT_AUTOMATIC = 0,
		TTDT_RESHOW = 1,
		TTDT_AUTOPOP = 2,
		TTDT_INITIAL = 3
	}

	public class TOOLTIP_STYLE
	{
		public const int TTS_ALWAYSTIP = 0x01;
		public const int TTS_BALLOON = 0x40;
	}
}

namespace SharpLibrary
{
	/// <summary>
	/// Window messages, as the designers and the colour picker's arrow name them.
	/// </summary>
	public class WM
	{
		public const int PAINT = 0x000F;
		public const int SETCURSOR = 0x0020;
		public const int MOUSEMOVE = 0x0200;
		public const int LBUTTONDOWN = 0x0201;
		public const int MOUSELEAVE = 0x02A3;
	}
}
