using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Globalization;
using System.Reflection;

namespace Renvaren.Controls.ProgressBar.Design
{

	/// <summary>
	/// GradientColor object serializer to be able to persist GradientColor objects and initialize this component.
	/// </summary>
	public class GradientColorTypeConverter : ExpandableObjectConverter 
	{
		/// <summary>
		/// Returns whether this converter can convert an object of one type to this type.
		/// </summary>
		/// <param name="context">A ITypeDescriptorContext that provides a format context.</param>
		/// <param name="sourceType">A Type that represents the type you want to convert from.</param>
		/// <returns>Returns true if this converter can perform the conversion; otherwise, false.</returns>
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType) 
		{
			// Lets the designer rebuild an object from an InstanceDescriptor when reading
			// generated code.
			if (sourceType == typeof(InstanceDescriptor))
				return true;

			return base.CanConvertFrom(context, sourceType);
		}

		/// <summary>
		/// Returns whether this converter can convert the object to the specified type, using the specified context.
		/// </summary>
		/// <param name="context">A ITypeDescriptorContext that provides a format context.</param>
		/// <param name="destinationType">A Type that represents the type you want to convert to.</param>
		/// <returns>Returns true if this converter can perform the conversion; otherwise, false.</returns>
		public override bool CanConvertTo(ITypeDescriptorContext context, System.Type destinationType)
		{
			// String output comes from the base converter, which calls ToString on the value.
			if (destinationType == typeof(string))
				return true;

			if (destinationType == typeof(InstanceDescriptor))
				return true;

			return base.CanConvertTo(context, destinationType);
		}

		/// <summary>
		/// Converts the given object to another type. The most common types to convert are to and from a string object. The default 
		/// implementation will make a call to ToString on the object if the object is valid and if the destination type is string. 
		/// </summary>
		/// <param name="context">A TypeConverterContext that provides a format context.</param>
		/// <param name="culture">A CultureInfo object. If a null reference (Nothing in Visual Basic) is passed, the current culture is assumed.</param>
		/// <param name="value">The GradientColor object to get properties of.</param>
		/// <param name="destinationType">The Type to convert the GradientColor object to.</param>
		/// <returns>An Object that represents the converted GradientColor object.</returns>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) 
		{
			// Code serialization asks for an InstanceDescriptor, so the constructor call written
			// into the form code is built from the current property values.
			if (destinationType == typeof(InstanceDescriptor)) 
			{
				Type gradientColorType = value.GetType();
				PropertyDescriptorCollection props = TypeDescriptor.GetProperties(value);
				// Each lookup assumes the property exists on the value; a missing name returns
				// null and the GetValue call throws.
				Color startColor = (Color)props["StartColor"].GetValue(value);
				Color middleColor1 = (Color)props["MiddleColor1"].GetValue(value);
				Color middleColor2 = (Color)props["MiddleColor2"].GetValue(value);
				Color endColor = (Color)props["EndColor"].GetValue(value);
				int middleColor1Offset = (int)props["MiddleColor1Offset"].GetValue(value);
				int middleColor2Offset = (int)props["MiddleColor2Offset"].GetValue(value);
				object fillDirection = props["FillDirection"].GetValue(value);

				// The constructor is looked up with the runtime type of FillDirection as its last
				// parameter; if no constructor matches all seven types, this falls through to the
				// base conversion.
				ConstructorInfo ctor = gradientColorType.GetConstructor(new Type[]{typeof(Color), typeof(Color), typeof(Color), typeof(Color), typeof(int), typeof(int), fillDirection.GetType()});
				if (ctor != null)
					return new InstanceDescriptor(ctor, new object[]{startColor, middleColor1, middleColor2, endColor, middleColor1Offset, middleColor2Offset, fillDirection}, true);
			}

			return base.ConvertTo(context, culture, value, destinationType);
		}

		/// <summary>
		/// Returns a collection of properties for the type of array specified by the value parameter, using the specified context and 
		/// attributes.
		/// </summary>
		/// <param name="context">An ITypeDescriptorContext that provides a format context.</param>
		/// <param name="value">An Object that specifies the type of array for which to get properties.</param>
		/// <param name="attributes">An array of type Attribute that is used as a filter.</param>
		/// <returns>A PropertyDescriptorCollection with the properties that are exposed for this data type, or a null reference 
		/// (Nothing in Visual Basic) if there are no properties.</returns>
		public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes) 
		{
			PropertyDescriptorCollection props = TypeDescriptor.GetProperties(value, attributes);
			// Fixes the property grid order to the constructor argument order instead of
			// alphabetical order; names not listed here follow after these.
			return props.Sort(new string[] {"StartColor", "MiddleColor1", "MiddleColor2", "EndColor", "MiddleColor1Offset", "MiddleColor2Offset", "FillDirection"});
		}
	}
}
