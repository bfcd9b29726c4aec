using System.ComponentModel;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// The property grid shows the item collections of the OutlookBar bands, the multi-line list
	/// boxes and the Office list boxes as collections, edited through their collection editors.
	/// </summary>
	internal class OutlookBarItemCollectionConverter : CollectionConverter
	{
	}

	internal class MultilineListBoxItemCollectionConverter : CollectionConverter
	{
	}

	internal class MultilineListBoxSubItemCollectionConverter : CollectionConverter
	{
	}

	internal class OfficeListBoxItemCollectionConverter : CollectionConverter
	{
	}
}
