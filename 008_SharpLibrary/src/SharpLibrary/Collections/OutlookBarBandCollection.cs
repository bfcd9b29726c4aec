/*
 * Keeps each band's parentOutlookBar in step with its place in the bar. It is set to the owner
 * when a band is inserted or put into a slot, and cleared when a band is removed, replaced or the
 * list is cleared. After every change the owner is invalidated so that it repaints.
 */
using System.Collections.ObjectModel;
using SharpLibrary.WinControls;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// The bands of an OutlookBar: a band added here belongs to the bar until it is removed.
	/// </summary>
	public class OutlookBarBandCollection : Collection<OutlookBarBand>
	{
		private OutlookBar owner;

		public OutlookBarBandCollection(OutlookBar owner)
		{
			this.owner = owner;
		}

		protected override void InsertItem(int index, OutlookBarBand band)
		{
			base.InsertItem(index, band);
			band.parentOutlookBar = owner;
			owner.Invalidate();
		}

		protected override void SetItem(int index, OutlookBarBand band)
		{
			// The outgoing band is read here, before base.SetItem overwrites its slot.
			this[index].parentOutlookBar = null;
			base.SetItem(index, band);
			band.parentOutlookBar = owner;
			owner.Invalidate();
		}

		protected override void RemoveItem(int index)
		{
			this[index].parentOutlookBar = null;
			base.RemoveItem(index);
			owner.Invalidate();
		}

		protected override void ClearItems()
		{
			foreach (OutlookBarBand band in this)
				band.parentOutlookBar = null;
			base.ClearItems();
			owner.Invalidate();
		}
	}
}
