/*
 * Holds one mutable flag, set by the constructor and read or overwritten through CloseTab; the
 * field's initial true is always replaced, because the only constructor assigns it.
 */
#region Using Directives

using System.ComponentModel.Design;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using SharpLibrary.General;
using SharpLibrary.Win32;
using SharpLibrary.Designers;
using System.Drawing.Drawing2D;

#endregion

namespace SharpLibrary.WinControls {
	#region Event support classes
	//
	// Support classes for the events
	//
	public class TabClosingArgs { 

		private bool closeTab = true;

		public TabClosingArgs(bool closeTab) {
			this.closeTab = closeTab;
		}

		public bool CloseTab {
			get { 
				return closeTab;
			}

			set { 
				closeTab = value;
			}
		}
	}
	#endregion
}
