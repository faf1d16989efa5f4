/*
 * Lets the designer show a GradientColor as an expandable entry and write it into generated code
 * as one constructor call. ConvertTo reads StartColor, EndColor and FillDirection through
 * TypeDescriptor and packs them into an InstanceDescriptor for the matching three-argument
 * constructor. GetProperties fixes the order in which those three sub-properties appear in the
 * property grid.
 */
namespace Renvaren.Controls.SmartGrid.Design
{
	using System;
	using System.ComponentModel;
	using System.ComponentModel.Design.Serialization; 
	using System.Globalization;
	using System.Drawing;


	/// <summary>
	/// Class provides text based representation of GradientColor.
	/// </summary>
	class GradientColorTypeConverter : ExpandableObjectConverter
	{

		public override bool CanConvertFrom( ITypeDescriptorContext context, Type sourceType )
		{
			// Declares InstanceDescriptor as an accepted source; the conversion itself is left to
			// the base converter.
			if ( sourceType == typeof( InstanceDescriptor ) )
				return true;
			return base.CanConvertFrom (context, sourceType);
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(string))
				return true;
			if (destinationType == typeof(InstanceDescriptor))
				return true;
			return base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) 
		{
			if (destinationType == typeof(InstanceDescriptor))
			{
							
				// The constructor is looked up on the runtime type of value, and its third
				// parameter type is taken from the runtime type of the FillDirection value, so the
				// parameter list must be exactly (Color, Color, that type).
				Type type = value.GetType(); 
				// Get the properties of the GradientColor.
				PropertyDescriptorCollection props = TypeDescriptor.GetProperties( value );

				// Serialize the GradientColor instance properties.
				Color startColor = (Color)props[ "StartColor"  ].GetValue(value);
				Color endColor   = (Color)props[ "EndColor"  ].GetValue(value);
				object direction   = props[ "FillDirection"  ].GetValue(value);
				
				// Return an InstanceDescriptor for the serialized GradientColor.
				System.Reflection.ConstructorInfo target = type.GetConstructor(new Type[]{typeof(Color), typeof(Color), direction.GetType()});
				if (target != null)
				{
					// Passing true marks the descriptor as complete, so the serializer emits only
					// the constructor call and sets no further properties.
					return new InstanceDescriptor(target, new object[] {startColor, endColor, direction}, true);
				} 

			}
			// Reached for string and other destinations, and for InstanceDescriptor when no
			// matching constructor exists.
			return base.ConvertTo(context,culture, value, destinationType);
		}

		public override PropertyDescriptorCollection GetProperties(
			ITypeDescriptorContext context, 
			object value, Attribute[] attributes) 
		{
			// The three named properties are placed first, in the listed order, and any others
			// follow them.
			PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties( value, attributes );

			// The string array determines the new property sorting order.
			string[] propNames = new string[] { "StartColor", "EndColor", "FillDirection" };

			// Return the sorted properties.
			return pdc.Sort(propNames);
		}
	}


}
