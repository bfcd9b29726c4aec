/*
 * Holds one popup menu entry as a component the designer can edit: its text, its image index, an
 * enabled flag, custom data, and a collection of child items that forms its sub menu. The menu
 * window reads IsSeparator and Enabled to decide how to draw the entry and whether to react to it,
 * and calls PerformClick to raise the event.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using SharpLibrary.Collections;
using SharpLibrary.Designers;

namespace SharpLibrary.Menus
{
	/// <summary>
	/// An item of a PopupMenu: its text ("-" draws a separator), its image in the menu's image
	/// list and the items of its sub menu. Click is raised with the item as the sender.
	/// </summary>
	[ToolboxItem(false), DesignTimeVisible(false), DefaultProperty("Text"), DefaultEvent("Click")]
	public class PopupMenuItem : Component
	{
		private string text = string.Empty;
		/// <summary>
		/// -1 means no image; the window draws an image only when the index falls inside the image
		/// list.
		/// </summary>
		private int imageIndex = -1;
		private bool enabled = true;
		private object tag;
		/// <summary>
		/// Created once per item and never replaced, because MenuItems has no setter, so the
		/// designer fills it in place.
		/// </summary>
		private PopupMenuItemCollection menuItems = new PopupMenuItemCollection();

		[Category("PopupMenuItem Events"), Description("Raised when the item is clicked")]
		public event EventHandler Click;

		public PopupMenuItem()
		{
		}

		public PopupMenuItem(string text)
		{
			Text = text;
		}

		[DefaultValue(""), Localizable(true), Category("PopupMenuItem Properties"), Description("Text of the item; \"-\" is a separator")]
		public string Text
		{
			get { return text; }
			// A null text is stored as the empty string, so IsSeparator and text measuring never
			// see null.
			set { text = value == null ? string.Empty : value; }
		}

		[DefaultValue(-1), Localizable(true), Category("PopupMenuItem Properties"), Description("Index of the item's image in the menu's image list")]
		public int ImageIndex
		{
			get { return imageIndex; }
			set { imageIndex = value; }
		}

		[DefaultValue(true), Localizable(true), Category("PopupMenuItem Properties"), Description("A disabled item is drawn grey and cannot be clicked")]
		public bool Enabled
		{
			get { return enabled; }
			set { enabled = value; }
		}

		[DefaultValue(null), Browsable(false), Description("Custom data of the item")]
		public object Tag
		{
			get { return tag; }
			set { tag = value; }
		}

		[Category("PopupMenuItem Properties"), Description("PopupMenuItem sub menus"),
		Editor(typeof(PopupMenuItemCollectionEditor), typeof(UITypeEditor)),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public PopupMenuItemCollection MenuItems
		{
			get { return menuItems; }
		}

		internal bool IsSeparator
		{
			// Only the exact text "-" counts; "--" or " - " is an ordinary item.
			get { return text == "-"; }
		}

		internal void PerformClick()
		{
			// Does nothing when no handler is attached.
			if (Click != null)
				Click(this, EventArgs.Empty);
		}
	}
}
