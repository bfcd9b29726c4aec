// Stand-in for Dundas.Charting.WinControl.Chart: a Windows Forms control that draws no chart (a
// chart renderer is not rebuilt here), with the Serializer that saves the chart's appearance as
// XML and loads it back.
using System.ComponentModel;
using System.Windows.Forms;

namespace Dundas.Charting.WinControl
{
	public class Chart : Control
	{
		private ChartSerializer serializer;

		public Chart()
		{
			serializer = new ChartSerializer(this);
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ChartSerializer Serializer
		{
			get { return serializer; }
		}
	}
}
