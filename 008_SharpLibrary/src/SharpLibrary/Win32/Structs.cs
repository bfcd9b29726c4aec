using System;
using System.Runtime.InteropServices;

namespace SharpLibrary.Win32
{
	[StructLayout(LayoutKind.Sequential)]
	public struct RECT
	{
		public int left;
		public int top;
		public int right;
		public int bottom;
	}

	[StructLayout(LayoutKind.Sequential)]
	public struct POINT
	{
		public int x;
		public int y;
	}

	[StructLayout(LayoutKind.Sequential)]
	public struct SIZE
	{
		public int cx;
		public int cy;
	}

	/// <summary>
	/// Widths of a character: the space before its ink (A), the ink (B) and the space after (C).
	/// </summary>
	[StructLayout(LayoutKind.Sequential)]
	public struct ABC
	{
		public int abcA;
		public int abcB;
		public int abcC;
	}

	[StructLayout(LayoutKind.Sequential)]
	public struct MOUSEHOOKSTRUCT
	{
		public POINT pt;
		public IntPtr hwnd;
		public int wHitTestCode;
		public IntPtr dwExtraInfo;
	}
}
