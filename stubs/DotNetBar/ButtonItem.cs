// Stand-in for DevComponents.DotNetBar.BaseItem and ButtonItem: an item of a RibbonBar, shown there
// as a button with its image above its text; a click on it raises the item's Click.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevComponents.DotNetBar
{
	public class BaseItem : Component
	{
		internal readonly Button button = new Button { AutoSize = true };

		public BaseItem()
		{
			button.Click += (sender, e) => OnClick(e);
		}

		public event EventHandler Click;

		public string Name { get { return button.Name; } set { button.Name = value; } }
		public string Text { get { return button.Text; } set { button.Text = value; } }
		public bool Visible { get { return button.Visible; } set { button.Visible = value; } }

		protected virtual void OnClick(EventArgs e)
		{
			if (Click != null) Click(this, e);
		}
	}

	public class ButtonItem : BaseItem
	{
		private readonly ToolTip toolTip = new ToolTip();
		private string tooltip;
		private eImagePosition imagePosition;

		public Image Image { get { return button.Image; } set { button.Image = value; } }
		public int ImagePaddingHorizontal { get { return button.Padding.Left; } set { button.Padding = new Padding(value, button.Padding.Top, value, button.Padding.Bottom); } }
		public int ImagePaddingVertical { get { return button.Padding.Top; } set { button.Padding = new Padding(button.Padding.Left, value, button.Padding.Right, value); } }

		public eImagePosition ImagePosition
		{
			get { return imagePosition; }
			set
			{
				imagePosition = value;
				button.TextImageRelation = value == eImagePosition.Top ? TextImageRelation.ImageAboveText
					: value == eImagePosition.Bottom ? TextImageRelation.TextAboveImage
					: value == eImagePosition.Right ? TextImageRelation.TextBeforeImage : TextImageRelation.ImageBeforeText;
			}
		}

		public string Tooltip
		{
			get { return tooltip; }
			set { tooltip = value; toolTip.SetToolTip(button, value); }
		}
	}
}
