// Stand-in for DevComponents.DotNetBar.Controls.CheckBoxX: a check box that, in RadioButton style,
// acts as a radio button: a click checks it, and checking it unchecks the other RadioButton-style
// CheckBoxX controls of its parent.
using System;
using System.Windows.Forms;

namespace DevComponents.DotNetBar.Controls
{
	public class CheckBoxX : CheckBox
	{
		private eCheckBoxStyle checkBoxStyle;

		public eCheckBoxStyle CheckBoxStyle
		{
			get { return checkBoxStyle; }
			set { checkBoxStyle = value; AutoCheck = value != eCheckBoxStyle.RadioButton; }
		}

		protected override void OnClick(EventArgs e)
		{
			if (checkBoxStyle == eCheckBoxStyle.RadioButton) Checked = true;
			base.OnClick(e);
		}

		protected override void OnCheckedChanged(EventArgs e)
		{
			if (checkBoxStyle == eCheckBoxStyle.RadioButton && Checked && Parent != null)
				foreach (Control c in Parent.Controls)
				{
					CheckBoxX other = c as CheckBoxX;
					if (other != null && other != this && other.checkBoxStyle == eCheckBoxStyle.RadioButton) other.Checked = false;
				}
			base.OnCheckedChanged(e);
		}
	}
}
