using System;
using System.ComponentModel;
using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A DomainUpDown that gives its derived controls the edit window it contains, once its
	/// handle exists, so that they can place controls inside it.
	/// </summary>
	[ToolboxItem(true)]
	public class DomainUpDownEx : DomainUpDown
	{
		/// <summary>
		/// The edit window of the control; null until the handle exists.
		/// </summary>
		internal Control editControl;

		/// <summary>
		/// Raised once editControl is known.
		/// </summary>
		public event EventHandler EditControlHandleAssigned;

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated(e);
			foreach (Control child in Controls)
			{
				if (child is TextBox)
				{
					// Mono docks the edit over the spin buttons unless it comes first.
					if (!OSVersion.IsWindows())
						child.BringToFront();
					editControl = child;
				}
			}
			if (editControl != null && EditControlHandleAssigned != null)
				EditControlHandleAssigned(this, EventArgs.Empty);
		}

		protected override void OnHandleDestroyed(EventArgs e)
		{
			editControl = null;
			base.OnHandleDestroyed(e);
		}
	}
}
