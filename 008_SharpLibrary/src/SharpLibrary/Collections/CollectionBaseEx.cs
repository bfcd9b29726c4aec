using System;
using System.Collections;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// Raised after an item is inserted into or removed from a CollectionBaseEx through its List.
	/// </summary>
	public delegate void CollectionBaseExChangedEventHandler(int index, object value);

	/// <summary>
	/// Raised after a CollectionBaseEx is cleared.
	/// </summary>
	public delegate void CollectionBaseExClearEventHandler();

	/// <summary>
	/// Raised by a collection after it has taken an item out; index is where the item was.
	/// </summary>
	public delegate void ItemRemovedEventHandler(CollectionBaseEx collection, object item, int index);

	/// <summary>
	/// The base of the library's typed collections. It gives them the whole of IList, so a
	/// derived collection only writes its typed members, and it tells owners of every change made
	/// through List, RemoveAt or Clear.
	/// </summary>
	[Serializable]
	public abstract class CollectionBaseEx : CollectionBase
	{
		[field: NonSerialized]
		public event CollectionBaseExChangedEventHandler InsertComplete;

		[field: NonSerialized]
		public event CollectionBaseExChangedEventHandler RemoveComplete;

		[field: NonSerialized]
		public event CollectionBaseExClearEventHandler ClearComplete;

		protected override void OnInsertComplete(int index, object value)
		{
			base.OnInsertComplete(index, value);
			if (InsertComplete != null)
				InsertComplete(index, value);
		}

		protected override void OnRemoveComplete(int index, object value)
		{
			base.OnRemoveComplete(index, value);
			if (RemoveComplete != null)
				RemoveComplete(index, value);
		}

		protected override void OnClearComplete()
		{
			base.OnClearComplete();
			if (ClearComplete != null)
				ClearComplete();
		}
	}
}
