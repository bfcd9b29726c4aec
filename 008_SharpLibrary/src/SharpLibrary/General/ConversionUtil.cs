/*
 * Converts between Win32 RECT values, which store four edges, and System.Drawing rectangles, which
 * store an origin plus width and height.
 */
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.General
{
	public class ConversionUtil
	{
		private ConversionUtil() { }

		public static Rectangle RectangleFromRECT( RECT rc )
		{
			// Size comes from edge differences: left 10 and right 40 give width 30.
			return new Rectangle( rc.left, rc.top, rc.right - rc.left, rc.bottom - rc.top );
		}

		public static Rectangle NormalizedRectangleFromRECT( RECT rc )
		{
			// Keeps only the size and moves the origin to 0,0.
			return new Rectangle( 0, 0, rc.right - rc.left, rc.bottom - rc.top );
		}

		public static RECT RECTFromRectangle( Rectangle rc )
		{
			return new RECT() { left = rc.Left, top = rc.Top, right = rc.Left + rc.Width, bottom = rc.Top + rc.Height };
		}
	}
}
