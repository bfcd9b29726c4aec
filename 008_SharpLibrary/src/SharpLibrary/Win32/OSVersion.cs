using System;

namespace SharpLibrary.Win32
{
	/// <summary>
	/// Tells which system the library runs on.
	/// </summary>
	public class OSVersion
	{
		private OSVersion()
		{
		}

		/// <summary>
		/// True on Windows. Elsewhere (Mono) there is no user32, gdi32, comctl32 or uxtheme, and
		/// the Win32 members give their results from managed code.
		/// </summary>
		internal static bool IsWindows()
		{
			return Environment.OSVersion.Platform == PlatformID.Win32NT;
		}

		/// <summary>
		/// Windows XP (NT 5.1) or later.
		/// </summary>
		public static bool IsWindowsXPBased()
		{
			return IsWindows() && Environment.OSVersion.Version >= new Version(5, 1);
		}

		/// <summary>
		/// Windows 2000 (NT 5.0).
		/// </summary>
		public static bool IsWindows2000()
		{
			return IsWindows() && Environment.OSVersion.Version.Major == 5 && Environment.OSVersion.Version.Minor == 0;
		}

		/// <summary>
		/// The program runs on version 1.0 of the .NET Framework.
		/// </summary>
		public static bool IsNetFrameworVersion10()
		{
			return Environment.Version.Major == 1 && Environment.Version.Minor == 0;
		}
	}
}
