/*
 * Lets the designer write an OutlookBarItem as a constructor call. CanConvertTo admits
 * InstanceDescriptor, and ConvertTo passes the item's Text, ImageIndex and Tag, in that order, to
 * the (string, int, object) constructor. Other values and targets fall through to
 * ExpandableObjectConverter.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using SharpLibrary.WinControls;

namespace SharpLibrary.Designers
{
	/// <summary>
	/// Writes an OutlookBarItem in designer code with its (text, image index, tag) constructor.
	/// </summary>
	internal class OutlookBarItemConverter : ExpandableObjectConverter
	{
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			return destinationType == typeof(InstanceDescriptor) || base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			OutlookBarItem item = value as OutlookBarItem;
			if (item != null && destinationType == typeof(InstanceDescriptor))
			{
				// GetConstructor returns null unless a constructor takes exactly these three
				// parameter types, so this list must match OutlookBarItem's.
				return new InstanceDescriptor(typeof(OutlookBarItem).GetConstructor(new Type[] { typeof(string), typeof(int), typeof(object) }),
					new object[] { item.Text, item.ImageIndex, item.Tag });
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
