using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Hook that intercepts the messages sent to the NumericUpDownEx control so that some client specific behavior
	/// can be applied
	/// </summary>
	internal class EditHook : NativeWindow
	{
		private NumericUpDownEx parentControl;

		public EditHook(NumericUpDownEx parentControl)
		{
			this.parentControl = parentControl;
		}

		protected override void WndProc(ref Message m)
		{
			// The parent sees every message, including mouse input, before the edit window
			// processes it.
			parentControl.ProcessMouseMessage(ref m);
			// With common controls 6, the XP theme is switched off while the window is being
			// created, before the default processing runs.
			if (m.Msg == (int)WindowMessages.WM_CREATE && WindowsAPI.IsCommonCtrl6()) WindowsAPI.DisableWindowsXPTheme(this.Handle);
			base.WndProc(ref m);
		}
	}
}
