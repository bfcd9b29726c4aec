// Stand-in for Infragistics.Win.UltraWinEditors.UltraFontNameEditor: a Windows Forms combo box that
// lists the installed font names; choosing one from the list raises SelectionChangeCommitted.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
	public class UltraFontNameEditor : ComboBox, ISupportInitialize
	{
		private static string[] fontNames;
		private AutoCompleteMode autoCompleteMode;
		private ButtonAlignment dropDownButtonAlignment;
		private string lastValid = "";

		public UltraFontNameEditor()
		{
			Items.AddRange(FontNames());
		}

		public bool LimitToList { get; set; }
		public bool ShowFontTypeIndicator { get; set; }

		private static string[] FontNames()
		{
			if (fontNames == null)
				using (InstalledFontCollection fonts = new InstalledFontCollection())
					fontNames = Array.ConvertAll(fonts.Families, f => f.Name);
			return fontNames;
		}

		/// <summary>SuggestAppend, Suggest and Append complete from the font list as the user types.</summary>
		public new AutoCompleteMode AutoCompleteMode
		{
			get { return autoCompleteMode; }
			set
			{
				autoCompleteMode = value;
				base.AutoCompleteMode = value == AutoCompleteMode.Suggest ? System.Windows.Forms.AutoCompleteMode.Suggest
					: value == AutoCompleteMode.Append ? System.Windows.Forms.AutoCompleteMode.Append
					: value == AutoCompleteMode.SuggestAppend ? System.Windows.Forms.AutoCompleteMode.SuggestAppend
					: System.Windows.Forms.AutoCompleteMode.None;
				AutoCompleteSource = AutoCompleteSource.ListItems;
			}
		}

		/// <summary>Left puts the drop-down button on the left, as in a right-to-left layout.</summary>
		public ButtonAlignment DropDownButtonAlignment
		{
			get { return dropDownButtonAlignment; }
			set
			{
				dropDownButtonAlignment = value;
				RightToLeft = value == ButtonAlignment.Left ? RightToLeft.Yes : RightToLeft.No;
			}
		}

		protected override void OnEnter(EventArgs e)
		{
			lastValid = Text;
			base.OnEnter(e);
		}

		/// <summary>With LimitToList, a typed name that is not in the list gives way to the last valid one.</summary>
		protected override void OnValidating(CancelEventArgs e)
		{
			if (LimitToList && FindStringExact(Text) < 0) Text = lastValid;
			base.OnValidating(e);
		}

		void ISupportInitialize.BeginInit() { }
		void ISupportInitialize.EndInit() { }
	}
}
