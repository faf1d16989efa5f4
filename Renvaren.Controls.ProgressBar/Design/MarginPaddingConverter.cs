using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using System.Reflection;

namespace Renvaren.Controls.ProgressBar.Design
{
	/// <summary>
	/// Converts MarginPadding to and from "left, top, right, bottom" and to the constructor call
	/// the designer writes; the property grid shows its four sides.
	/// </summary>
	public class MarginPaddingConverter : ExpandableObjectConverter
	{
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			if (sourceType == typeof(string))
				return true;
			return base.CanConvertFrom(context, sourceType);
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor))
				return true;
			return base.CanConvertTo(context, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			string text = value as string;
			if (text == null)
				return base.ConvertFrom(context, culture, value);
			text = text.Trim();
			if (text.Length == 0)
				return MarginPadding.Default;
			string[] parts = text.Split(',');
			if (parts.Length != 4)
				throw new ArgumentException("Text '" + text + "' is not valid for MarginPadding: four numbers 'left, top, right, bottom' are expected.");
			int[] values = new int[4];
			for (int i = 0; i < 4; i++)
				values[i] = int.Parse(parts[i].Trim(), CultureInfo.InvariantCulture);
			return new MarginPadding(values[0], values[1], values[2], values[3]);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (value is MarginPadding)
			{
				MarginPadding m = (MarginPadding)value;
				if (destinationType == typeof(string))
					return m.ToString();
				if (destinationType == typeof(InstanceDescriptor))
				{
					ConstructorInfo ctor = typeof(MarginPadding).GetConstructor(new Type[] { typeof(int), typeof(int), typeof(int), typeof(int) });
					return new InstanceDescriptor(ctor, new object[] { m.Left, m.Top, m.Right, m.Bottom });
				}
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override object CreateInstance(ITypeDescriptorContext context, IDictionary propertyValues)
		{
			return new MarginPadding((int)propertyValues["Left"], (int)propertyValues["Top"],
				(int)propertyValues["Right"], (int)propertyValues["Bottom"]);
		}

		public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
		{
			return TypeDescriptor.GetProperties(typeof(MarginPadding), attributes).Sort(new string[] { "Left", "Top", "Right", "Bottom" });
		}
	}
}
