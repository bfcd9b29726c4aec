/*
 * Lets the property grid show a OneNoteColors value as one expandable entry. The collapsed value
 * is shown as a fixed label, and the five colours can be edited as sub-properties. Because
 * instance creation is supported, editing one colour rebuilds a new OneNoteColors from all five
 * current values.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using SharpLibrary.General;

namespace SharpLibrary.Designers
{
    class OneNoteColorsConverter : ExpandableObjectConverter
    {
        public override object ConvertTo(
            ITypeDescriptorContext context,
            CultureInfo culture,
            object value,
            Type destinationType)
        {
            if (destinationType == typeof(string) && value is OneNoteColors)
            {
                // The label is the same for every OneNoteColors value. Other conversions fall
                // through to the base converter.
                return "OneNote Custom Colors";
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object CreateInstance(ITypeDescriptorContext context, IDictionary propertyValues)
        {
            var oneNoteColors = new OneNoteColors();
            // Each entry is unboxed as a Color, so all five keys must be present with Color values
            // or the cast throws.
            oneNoteColors.FillColor = (Color)propertyValues["FillColor"];
            oneNoteColors.LightColor = (Color)propertyValues["LightColor"];
            oneNoteColors.LightLightColor = (Color)propertyValues["LightLightColor"];
            oneNoteColors.DarkColor = (Color)propertyValues["DarkColor"];
            oneNoteColors.DarkDarkColor = (Color)propertyValues["DarkDarkColor"];
            return oneNoteColors;
        }

        public override bool GetCreateInstanceSupported(
            ITypeDescriptorContext context)
        {
            // Returning true makes the grid call CreateInstance whenever a sub-property changes,
            // rather than changing the existing object in place.
            return true;
        }
    }
}
