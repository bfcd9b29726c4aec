using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using SharpLibrary.General;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// A class that allows us to monitor the message that go through an DropdownListBox instance
	/// </summary>
	internal class ListBoxHook : System.Windows.Forms.NativeWindow, IMessageFilter
	{
		/// <summary>
		/// The combo box that owns this dropdown list; check state and selection changes are pushed
		/// back to it.
		/// </summary>
		private CheckComboBox parentComboBox;
		bool hitIcon;

		/// <summary>
		/// Construction
		/// </summary>
		/// <param name="parentComboBox">DropDownListBox's ComboBox</param>
		/// <param name="hWnd"></param>
		public ListBoxHook(CheckComboBox parentComboBox, IntPtr hWnd)
		{
			this.parentComboBox = parentComboBox;
			// Subclasses the existing list window so every message for it passes through WndProc
			// below.
			this.AssignHandle(hWnd);
			// Mono hands the messages of a window to its hook only after the window has handled
			// them: a message filter sees them before, until the list is gone.
			if (!OSVersion.IsWindows())
			{
				Application.AddMessageFilter(this);
				Control.FromHandle(hWnd).HandleDestroyed += delegate { Application.RemoveMessageFilter(this); ReleaseHandle(); };
			}
		}

		public bool PreFilterMessage(ref Message m)
		{
			return m.HWnd == this.Handle && !Process(ref m);
		}

		/// <summary>
		/// Always call the base's WndProc unless we specify otherwise
		/// </summary>
		/// <param name="m"></param>
		protected override void WndProc(ref Message m)
		{
			if (!OSVersion.IsWindows() || Process(ref m))
				base.WndProc(ref m);
		}

		/// <summary>
		/// False when the list is not to handle the message.
		/// </summary>
		private bool Process(ref Message m)
		{
			bool doProcess = true;
			switch(m.Msg)
			{
				case WindowsAPI.WM_LBUTTONDOWN:
					doProcess = OnLButtonDown(ref m);
					break;
				case WindowsAPI.WM_LBUTTONUP:
					doProcess = OnLButtonUp(ref m);
					break;
				case WindowsAPI.WM_MOUSEMOVE:
					Rectangle bounds = WindowsAPI.GetClientRect(this.Handle);
					Point p = WindowsAPI.GetPointFromLPARAM(m.LParam);
					// Mouse moves outside the client area are swallowed, so the list only reacts
					// to the pointer while it is over the items.
					if(bounds.Contains(p)==false)
						doProcess = false;
					break;
			}
			return doProcess;
		}
		/// <summary>
		/// The mouse has been clicked in the ListBox.  We check to see if it was a click on the check
		/// box next to the item itself. If it was on the item, we do nothing.  If it was a the check
		/// box, we handle the click event then redraw the box ourselves.
		/// </summary>
		/// <param name="m"></param>
		/// <returns></returns>
		private bool OnLButtonDown(ref Message m)
		{
			Rectangle bounds = WindowsAPI.GetClientRect(this.Handle);
			Point p = WindowsAPI.GetPointFromLPARAM(m.LParam);
			hitIcon = false;
			if(bounds.Contains(p))
			{
				// the mouse is within the client bounds
				int itemHeight = parentComboBox.ItemHeight;
				int scrollPos = WindowsAPI.SendMessage(this.Handle, WindowsAPI.LB_GETTOPINDEX, 0, 0);
				// Mono's list answers no LB_ message: it keeps its first shown item in a field,
				// and its rows are one item height each.
				Control list = OSVersion.IsWindows() ? null : Control.FromHandle(this.Handle);
				FieldInfo topItem = list == null ? null : list.GetType().GetField("top_item", BindingFlags.NonPublic | BindingFlags.Instance);
				if (topItem != null)
					scrollPos = (int)topItem.GetValue(list);
				// Row under the pointer is the first visible row plus whole item heights down from
				// the top, e.g. top index 5, y 40 and height 16 give item 7.
				int selectedIndex = scrollPos + p.Y/itemHeight;
				RECT itemRect = new RECT();
				
				WindowsAPI.SendMessage(this.Handle, WindowsAPI.LB_GETITEMRECT, selectedIndex, ref itemRect);
				if (list != null)
				{
					itemRect.top = (selectedIndex - scrollPos) * itemHeight;
					itemRect.right = bounds.Width;
					itemRect.bottom = itemRect.top + itemHeight;
				}
				Rectangle iconRect = ConversionUtil.RectangleFromRECT(itemRect);

				if(this.parentComboBox.GetCheckBoxBounds(iconRect).Contains(p))
				{
					// dealing with the check box
					this.hitIcon = true;
					parentComboBox.SetCheck(selectedIndex, !parentComboBox.GetCheck(selectedIndex));
					parentComboBox.SelectedIndex = selectedIndex;
					// Repaints only the clicked row so the new check state shows at once.
					WindowsAPI.InvalidateRect(this.Handle, ref itemRect, 1);
					
				}
			}				
			// Button-down always reaches the list as well, so the normal selection still happens
			// after a check-box click.
			return true;
		}
		/// <summary>
		/// If we are dealing with a click on the icon, just ignore the WM_LBUTTONUP 
		/// as we've already dealt with it
		/// </summary>
		/// <param name="m"></param>
		/// <returns></returns>
		private bool OnLButtonUp(ref Message m)
		{
			// The button-up that matches a check-box click is not passed on, because the toggle
			// was already done on button-down.
			if(hitIcon)
				return false;
			return true;
		}
	}
}
