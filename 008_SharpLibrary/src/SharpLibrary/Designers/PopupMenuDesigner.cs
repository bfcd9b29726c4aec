using System.Collections;
using System.ComponentModel.Design;
using SharpLibrary.Menus;

namespace SharpLibrary.Designers
{
	/// <summary>
	/// Designer for PopupMenu: its items are associated components, so that they are copied and
	/// deleted with the menu.
	/// </summary>
	internal class PopupMenuDesigner : ComponentDesigner
	{
		public override ICollection AssociatedComponents
		{
			get
			{
				PopupMenu menu = Component as PopupMenu;
				return menu == null ? base.AssociatedComponents : menu.MenuItems;
			}
		}
	}
}
