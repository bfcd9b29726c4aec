using System;
using System.ComponentModel;
using System.Windows.Forms;
using SharpLibrary.Collections;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// An item of a MultilineListBox: its text and the sub-items shown below it. Items compare
	/// by text, in the order their list sorts.
	/// </summary>
	[DesignTimeVisible(false), ToolboxItem(false), DefaultProperty("Text")]
	public class MultilineListBoxItem : Component, IComparable
	{
		private string text = string.Empty;
		private MultilineListBox parentListBox;
		private MultilineListBoxSubItemCollection subItems;

		public MultilineListBoxItem()
		{
			subItems = new MultilineListBoxSubItemCollection(this);
		}

		[Localizable(true)]
		public string Text
		{
			get { return text; }
			set { text = value == null ? string.Empty : value; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public MultilineListBoxSubItemCollection SubItems
		{
			get { return subItems; }
		}

		[Browsable(false)]
		public MultilineListBox ParentListBox
		{
			get { return parentListBox; }
			set { parentListBox = value; }
		}

		public int CompareTo(object obj)
		{
			int result = string.Compare(text, ((MultilineListBoxItem)obj).text, StringComparison.CurrentCulture);
			return parentListBox != null && parentListBox.Sorting == SortOrder.Descending ? -result : result;
		}
	}

	/// <summary>
	/// A line of text shown below its MultilineListBoxItem.
	/// </summary>
	[DesignTimeVisible(false), ToolboxItem(false), DefaultProperty("Text")]
	public class MultilineListBoxSubItem : Component
	{
		private string text = string.Empty;
		private MultilineListBoxItem parentItem;

		[Localizable(true)]
		public string Text
		{
			get { return text; }
			set { text = value == null ? string.Empty : value; }
		}

		[Browsable(false)]
		public MultilineListBoxItem ParentItem
		{
			get { return parentItem; }
			set { parentItem = value; }
		}
	}
}
