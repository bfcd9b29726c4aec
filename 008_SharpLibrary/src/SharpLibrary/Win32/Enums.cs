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
}
