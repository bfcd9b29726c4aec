/*
 * Carries the client point where a popup was clicked, plus a Cancel flag that handlers can set;
 * Empty is a shared instance with an empty point.
 */
using System.Drawing;

namespace SharpLibrary.WinControls
{
	public class PopupEventArgs
	{
		public static readonly PopupEventArgs Empty = new PopupEventArgs();
		private bool cancel = false;
		private Point clickedPoint = Point.Empty;

		public PopupEventArgs()
		{
		}

		public PopupEventArgs(Point pt)
		{
			clickedPoint = pt;
		}

		public bool Cancel
		{
			get { return cancel; }
			set { cancel = value; }
		}

		public Point ClickedPoint
		{
			get { return clickedPoint; }
			set { clickedPoint = value; }
		}
	}
}
