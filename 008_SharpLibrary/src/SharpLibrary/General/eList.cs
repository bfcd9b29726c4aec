/*
 * Pairs the item names shown in a combo box with data values. The combo box Items hold the names
 * in display order, while a Hashtable maps each name to its data. Lookups by position read the
 * name from Items and then scan the table for it. Add also widens the drop-down so the newest name
 * fits on the primary screen. Missing entries read back as 0 rather than null, except in the
 * reverse lookup getNameValue.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using SharpLibrary.WinControls;

namespace SharpLibrary.General
{
	public class eList
	{
		ComboBoxBase cbs;
		private Hashtable internalList;

		public enum DropDownDataOptions { NonCheckedItem = -1 };
		public object this[string key] { get { if (this.internalList.Contains(key)) return this.internalList[key]; else return 0; } }
		/// <summary>
		/// Keys are matched with ==, which on object compares references. It finds the entry
		/// because Add stores the same string instance in both places.
		/// </summary>
		public object this[int index]
		{
			get
			{
				IDictionaryEnumerator enumerator = this.internalList.GetEnumerator();
				object name = this.cbs.Items[index];
				while (enumerator.MoveNext())
					if (enumerator.Key == name)
						return enumerator.Value;
				return 0;
			}
		}

		public object getNameValue(object data)
		{
			IDictionaryEnumerator enumerator = this.internalList.GetEnumerator();
			while (enumerator.MoveNext())
				if ((enumerator.Value != null) && (enumerator.Value.Equals(data)))
					return enumerator.Key;
			return null;
		}

		public eList(ComboBoxBase cbs)
		{
			this.cbs = cbs;
			this.internalList = new Hashtable();
		}

		public int Add(string name)
		{
			return this.Add(name, 0);
		}

		/// <summary>
		/// A name already present is not added again, but the drop-down width is still rechecked.
		/// The result is always 0.
		/// </summary>
		public int Add(string name, object data)
		{
			int additional = 0;
			if (!this.internalList.ContainsKey(name))
			{
				this.internalList.Add(name, data);
				this.cbs.Items.Add(name);
			}
			// Width is only adjusted once the control has a non-empty location and a parent, since
			// the screen position comes from the parent.
			if (this.cbs.Location != Point.Empty && this.cbs.Parent != null)
			{
				Point csLocation = this.cbs.Parent.PointToScreen(this.cbs.Location);
				int width = this.cbs.Width;
				// Adds 25 pixels to the needed width once the item count exceeds MaxDropDownItems.
				if (Count > this.cbs.MaxDropDownItems)
					additional = 25;
				if (this.cbs.Font != null)
				{
					if (this.cbs.DropDownWidth < TextUtil.GetTextSize(name, this.cbs.Font).Width + additional)
					{
						Size textSize = TextUtil.GetTextSize(name, this.cbs.Font);
						if (textSize.Width + additional > 0)
						{
							this.cbs.DropDownWidth = TextUtil.GetTextSize(name, this.cbs.Font).Width + additional;
							Point position = this.cbs.Parent.PointToScreen(this.cbs.Location);
							// Clamps the drop-down to the primary screen's right edge. For
							// example, at screen X 900 on a 1024-wide screen, a 200-pixel text
							// width becomes 124.
							if (position.X + this.cbs.DropDownWidth > Screen.PrimaryScreen.Bounds.Width)
							{
								Rectangle screenResolution = Screen.PrimaryScreen.Bounds;
								if (screenResolution.Width - this.cbs.Parent.PointToScreen(this.cbs.Location).X > 0)
									this.cbs.DropDownWidth = Screen.PrimaryScreen.Bounds.Width - this.cbs.Parent.PointToScreen(this.cbs.Location).X;
							}
						}
					}
				}
			}
			return 0;
		}

		public void Clear()
		{
			this.internalList.Clear();
			this.cbs.Items.Clear();
		}

		/// <summary>
		/// If the name at index has no table entry, nothing is removed from either list.
		/// </summary>
		public void Remove(int index)
		{
			IDictionaryEnumerator enumerator = this.internalList.GetEnumerator();
			object name = this.cbs.Items[index];
			while (enumerator.MoveNext())
				if (enumerator.Key == name)
				{
					this.internalList.Remove(name);
					this.cbs.Items.RemoveAt(index);
					return;
				}
		}

		public int Count { get { return this.cbs.Items.Count; } }

		public object Data
		{
			get
			{
				IDictionaryEnumerator enumerator = this.internalList.GetEnumerator();
				// Unlike the indexers, this compares with Equals, so any value equal to the combo
				// box's Value matches.
				object name = this.cbs.Value;
				while (enumerator.MoveNext())
					if (enumerator.Key.Equals(name))
						return enumerator.Value;
				return 0;
			}
		}
	}
}
