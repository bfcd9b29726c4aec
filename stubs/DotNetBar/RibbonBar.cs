// Stand-in for DevComponents.DotNetBar.RibbonBar: a bar that lays out its items' buttons from left
// to right, all as tall as the tallest; an item hidden by Visible = False takes no room.
using System.Collections.ObjectModel;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
	public class RibbonBar : FlowLayoutPanel
	{
		public RibbonBar()
		{
			Items = new ItemCollection(this);
			TitleStyle = new ElementStyle();
		}

		public ItemCollection Items { get; private set; }
		public ElementStyle TitleStyle { get; private set; }
		public bool AutoOverflowEnabled { get; set; }
		public string LicenseKey { get; set; }
		public eDotNetBarStyle Style { get; set; }
		public bool TitleVisible { get; set; }

		public class ItemCollection : Collection<BaseItem>
		{
			private readonly RibbonBar owner;

			internal ItemCollection(RibbonBar owner) { this.owner = owner; }

			public void AddRange(BaseItem[] items)
			{
				foreach (BaseItem item in items) Add(item);
			}

			protected override void InsertItem(int index, BaseItem item)
			{
				base.InsertItem(index, item);
				item.button.Anchor = AnchorStyles.Top | AnchorStyles.Bottom;
				owner.Controls.Add(item.button);
				owner.Controls.SetChildIndex(item.button, index);
			}
		}
	}
}
