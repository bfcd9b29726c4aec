// Stand-in for DevComponents.DotNetBar.Controls.CheckBoxX: a check box that, in RadioButton style,
// looks and acts as a radio button: a click checks it, and checking it unchecks the other
// RadioButton-style CheckBoxX controls of its parent.
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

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

		protected override void OnPaint(PaintEventArgs e)
		{
			if (checkBoxStyle != eCheckBoxStyle.RadioButton)
			{
				base.OnPaint(e);
				return;
			}
			RadioButtonState state = Checked ? RadioButtonState.CheckedNormal : RadioButtonState.UncheckedNormal;
			Size glyph = RadioButtonRenderer.GetGlyphSize(e.Graphics, state);
			e.Graphics.Clear(BackColor);
			RadioButtonRenderer.DrawRadioButton(e.Graphics, new Point(0, (Height - glyph.Height) / 2),
				new Rectangle(glyph.Width + 3, 0, Width - glyph.Width - 3, Height), Text, Font,
				TextFormatFlags.VerticalCenter, Focused, state);
		}
	}
}
