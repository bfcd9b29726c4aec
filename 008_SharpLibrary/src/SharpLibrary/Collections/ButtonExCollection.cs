using System;
using SharpLibrary.WinControls;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// The buttons a text box, combo box or up-down control hosts, in the order they are laid out.
	/// </summary>
	public class ButtonExCollection : CollectionBaseEx
	{
		public ButtonEx this[int index]
		{
			get { return (ButtonEx)List[index]; }
		}

		public int Add(ButtonEx button)
		{
			return List.Add(button);
		}
	}
}
