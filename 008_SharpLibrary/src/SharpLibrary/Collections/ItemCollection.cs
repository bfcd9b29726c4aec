using System;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// A list of values a control keeps for its items, such as the checked indices of a
	/// CheckComboBox.
	/// </summary>
	[Serializable]
	public class ItemCollection : CollectionBaseEx
	{
		public object this[int index]
		{
			get { return List[index]; }
		}

		public int Add(object item)
		{
			return List.Add(item);
		}
	}
}
