/*
 * Ties each panel to its StatusBarEx. Adding or replacing a panel sets its Parent to the bar and
 * puts its Control, if there is one, among the bar's child controls; removing, replacing or
 * clearing undoes both through Detach. Every change ends in Changed, which re-runs the bar's
 * auto-size logic and then repaints it.
 */
using System.Collections.ObjectModel;
using SharpLibrary.WinControls;

namespace SharpLibrary.Collections
{
	/// <summary>
	/// The panels of a StatusBarEx: a panel added here belongs to the bar, which hosts its control
	/// and lays the panels out again.
	/// </summary>
	public class StatusBarExPanelCollection : Collection<StatusBarExPanel>
	{
		private StatusBarEx owner;

		public StatusBarExPanelCollection(StatusBarEx owner)
		{
			this.owner = owner;
		}

		protected override void InsertItem(int index, StatusBarExPanel panel)
		{
			base.InsertItem(index, panel);
			panel.Parent = owner;
			if (panel.Control != null)
				owner.Controls.Add(panel.Control);
			Changed();
		}

		protected override void RemoveItem(int index)
		{
			// Detach runs before base.RemoveItem, while this[index] still names the outgoing
			// panel.
			Detach(this[index]);
			base.RemoveItem(index);
			Changed();
		}

		protected override void SetItem(int index, StatusBarExPanel panel)
		{
			Detach(this[index]);
			base.SetItem(index, panel);
			panel.Parent = owner;
			if (panel.Control != null)
				owner.Controls.Add(panel.Control);
			Changed();
		}

		protected override void ClearItems()
		{
			foreach (StatusBarExPanel panel in this)
				Detach(panel);
			base.ClearItems();
			Changed();
		}

		private void Detach(StatusBarExPanel panel)
		{
			panel.Parent = null;
			if (panel.Control != null)
				owner.Controls.Remove(panel.Control);
		}

		private void Changed()
		{
			owner.ApplyAutoSizeLogic();
			owner.Invalidate();
		}
	}
}
