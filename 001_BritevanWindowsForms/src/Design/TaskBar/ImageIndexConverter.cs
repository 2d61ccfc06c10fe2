/*
 * Converts an image index to display text, giving "(none)" for null and the value's own text
 * otherwise, whatever the destination type.
 */
using System;
using System.ComponentModel;
using System.Globalization;

namespace Britevan.Windows.Forms.Design.TaskBar
{
	public class ImageIndexConverter : TypeConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (value == null)
			{
				return "(none)";
			}
			return value.ToString();
		}
	}
}
