/*
 * Lets the property grid expand a gradient color into StartColor, EndColor and FillDirection, in
 * that order. It also lets designer serialization rebuild one from a constructor that takes those
 * three values. The value's type is known only at run time, so its properties are read through
 * TypeDescriptor and the constructor is found by reflection.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Reflection;
using System.Globalization;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;

namespace Renvaren.Controls.Keyboard.Design
{
	/// <summary>
	/// Type converter for gradient colors.
	/// </summary>
	public class GradientColorTypeConverter : ExpandableObjectConverter
	{

		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			if (sourceType == typeof(InstanceDescriptor))
			{
				return true;
			}
			return base.CanConvertFrom(context, sourceType);
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(string))
			{
				return true;
			}
			else
				if (destinationType == typeof(InstanceDescriptor))
				{
					return true;
				}
			return base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor)) 
			{
				Type aType = value.GetType();

				PropertyDescriptorCollection aCollection = TypeDescriptor.GetProperties(value);

				Color aStartColor = (Color)aCollection["StartColor"].GetValue(value);
				Color aEndColor = (Color)aCollection["EndColor"].GetValue(value);
				object aDirection = aCollection["FillDirection"].GetValue(value);

				// The constructor is looked up by parameter types (Color, Color, and the runtime
				// type of the direction). If none matches, conversion falls to the base converter.
				ConstructorInfo aInfo = aType.GetConstructor(new Type[] { typeof(Color), typeof(Color), aDirection.GetType() });
				if (aInfo != null)
				{
					return new InstanceDescriptor(aInfo, new object[] { aStartColor, aEndColor, aDirection });
				}
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
		{
			PropertyDescriptorCollection aResult = TypeDescriptor.GetProperties(value, attributes);
			// Sorting by these names puts the three first in the given order, and any other
			// properties follow.
			return aResult.Sort(new string[] { "StartColor", "EndColor", "FillDirection" });
		}

	}
}
