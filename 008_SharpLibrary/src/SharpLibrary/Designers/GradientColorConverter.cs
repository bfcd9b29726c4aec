using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Globalization;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
	/// <summary>
	/// Shows a GradientColor as an expandable property with its Start and End colours, rebuilds it
	/// when one of them changes, and writes it in designer code with its (start, end) constructor.
	/// </summary>
	internal class GradientColorConverter : ExpandableObjectConverter
	{
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			return destinationType == typeof(InstanceDescriptor) || base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			GradientColor gradient = value as GradientColor;
			if (gradient != null && destinationType == typeof(InstanceDescriptor))
			{
				return new InstanceDescriptor(typeof(GradientColor).GetConstructor(new Type[] { typeof(Color), typeof(Color) }),
					new object[] { gradient.Start, gradient.End });
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override object CreateInstance(ITypeDescriptorContext context, IDictionary propertyValues)
		{
			return new GradientColor((Color)propertyValues["Start"], (Color)propertyValues["End"]);
		}
	}
}
