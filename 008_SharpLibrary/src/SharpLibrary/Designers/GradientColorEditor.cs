using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
	/// <summary>
	/// Paints a GradientColor's preview in the property grid: its start colour running into its
	/// end colour.
	/// </summary>
	internal class GradientColorEditor : UITypeEditor
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			GradientColor gradient = e.Value as GradientColor;
			Rectangle r = e.Bounds;
			if (gradient == null || r.Width <= 0 || r.Height <= 0)
				return;
			using (Brush brush = new LinearGradientBrush(r, gradient.Start, gradient.End, LinearGradientMode.Horizontal))
				e.Graphics.FillRectangle(brush, r);
		}
	}
}
