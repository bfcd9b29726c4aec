// Stand-in for Infragistics.Win.UltraWinEditors.UltraColorPicker: a Windows Forms button that shows a
// colour and its name and lets the user pick another in a ColorDialog; a new Color raises ColorChanged.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
	public class UltraColorPicker : Button, ISupportInitialize
	{
		private Color color = Color.Empty;

		public event EventHandler ColorChanged;

		public UltraColorPicker()
		{
			TextAlign = ContentAlignment.MiddleLeft;
			Padding = new Padding(24, 0, 0, 0);
		}

		public Color Color
		{
			get { return color; }
			set
			{
				if (color == value) return;
				color = value;
				Text = color.IsNamedColor ? color.Name : ColorTranslator.ToHtml(color);
				Invalidate();
				if (ColorChanged != null) ColorChanged(this, EventArgs.Empty);
			}
		}

		protected override void OnClick(EventArgs e)
		{
			base.OnClick(e);
			using (ColorDialog dialog = new ColorDialog())
			{
				dialog.Color = color;
				if (dialog.ShowDialog(FindForm()) == DialogResult.OK) Color = dialog.Color;
			}
		}

		protected override void OnPaint(PaintEventArgs pevent)
		{
			base.OnPaint(pevent);
			Rectangle swatch = new Rectangle(5, 4, 16, Height - 9);
			using (Brush b = new SolidBrush(color)) pevent.Graphics.FillRectangle(b, swatch);
			pevent.Graphics.DrawRectangle(SystemPens.ControlDarkDark, swatch);
		}

		void ISupportInitialize.BeginInit() { }
		void ISupportInitialize.EndInit() { }
	}
}
