// Stand-in for Dundas.Charting.WinControl.ChartSerializer: writes the appearance properties of its
// chart (colours, font, text) as the attributes of one Chart element, and sets them from such an
// element.
using System.ComponentModel;
using System.IO;
using System.Xml;

namespace Dundas.Charting.WinControl
{
	public class ChartSerializer
	{
		private static readonly string[] appearance = { "BackColor", "ForeColor", "Font", "Text" };
		private Chart chart;

		internal ChartSerializer(Chart chart)
		{
			this.chart = chart;
		}

		public void Save(XmlWriter writer)
		{
			PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(chart);
			writer.WriteStartElement("Chart");
			foreach (string name in appearance)
			{
				PropertyDescriptor property = properties[name];
				writer.WriteAttributeString(name, property.Converter.ConvertToInvariantString(property.GetValue(chart)));
			}
			writer.WriteEndElement();
			writer.Flush();
		}

		public void Load(TextReader reader)
		{
			XmlDocument doc = new XmlDocument();
			doc.Load(reader);
			PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(chart);
			foreach (string name in appearance)
			{
				XmlAttribute attribute = doc.DocumentElement.Attributes[name];
				if (attribute != null)
				{
					PropertyDescriptor property = properties[name];
					property.SetValue(chart, property.Converter.ConvertFromInvariantString(attribute.Value));
				}
			}
		}
	}
}
