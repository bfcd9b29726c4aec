using System.Windows.Forms;
using SharpLibrary.Win32;

namespace SharpLibrary.WinControls
{
	/// <summary>
	/// Hooks the edit child of a ComboBoxBase in DropDown style, so that the combo box redraws
	/// its arrow over what the edit paints.
	/// </summary>
	internal class EditCtrlHook : NativeWindow
	{
		private ComboBoxBase comboBox;

		public EditCtrlHook(ComboBoxBase comboBox)
		{
			this.comboBox = comboBox;
		}

		/// <summary>
		/// The width the buttons a ButtonComboBox hosts take at the left of the edit window,
		/// which its text keeps clear of.
		/// </summary>
		internal int ButtonsGap;

		protected override void WndProc(ref Message m)
		{
			base.WndProc(ref m);

			// The pressed arrow drawn while the list was open is put back to its focused look
			// once the edit paints again.
			if (m.Msg == WindowsAPI.WM_PAINT && comboBox.forceUpdate)
			{
				comboBox.forceUpdate = false;
				comboBox.ForceUpdate();
			}
		}
	}
}
