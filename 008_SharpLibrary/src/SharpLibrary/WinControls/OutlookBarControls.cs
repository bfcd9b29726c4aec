using System.ComponentModel;
using System.Windows.Forms;
using SharpLibrary.Collections;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// The Outlook-style bar: it holds bands, each with its items, and is drawn again when an item
	/// of one of its bands changes.
	/// </summary>
	[ToolboxItem(true)]
	public class OutlookBar : Control
	{
		private OutlookBarBandCollection bands;

		public OutlookBar()
		{
			bands = new OutlookBarBandCollection(this);
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public OutlookBarBandCollection Bands
		{
			get { return bands; }
		}
	}

	/// <summary>
	/// A band (group) of an OutlookBar with its items; parentOutlookBar is the bar it was added to.
	/// </summary>
	[ToolboxItem(false)]
	public class OutlookBarBand : Control
	{
		internal OutlookBar parentOutlookBar;
		private OutlookBarItemCollection items;

		public OutlookBarBand()
		{
			items = new OutlookBarItemCollection(this);
		}

		public OutlookBarBand(string text) : this()
		{
			Text = text;
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public OutlookBarItemCollection Items
		{
			get { return items; }
		}
	}

	/// <summary>
	/// The picture box that shows the animation image of an item; one is shared by all items.
	/// </summary>
	[ToolboxItem(false)]
	public class OutlookBarPictureBox : PictureBox
	{
	}
}
