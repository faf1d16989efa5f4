/*
 * Lets the designer serialize a Row as a constructor call. ConvertTo reads Height and StringData
 * through TypeDescriptor. When the row's type has a public constructor taking an int and a string
 * array, it returns an InstanceDescriptor for that call; otherwise conversion falls to
 * ExpandableObjectConverter.
 */
namespace Renvaren.Controls.SmartGrid.Design
{
	using System;
	using System.ComponentModel;
	using System.ComponentModel.Design.Serialization;
	
	/// <summary>
	/// Summary description for RowConverter.
	/// </summary>
	public class RowConverter : ExpandableObjectConverter
	{
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor)) 
			{
				return true;
			}
			return base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType) 
		{
			if (destinationType == typeof(InstanceDescriptor)) 
			{
				Type type = value.GetType();
				PropertyDescriptorCollection props = TypeDescriptor.GetProperties(value);
				// StringData is null when the row holds data other than a string array, and it is
				// passed on as it is.
				int height = (int)props["Height"].GetValue(value);
				object strData = props["StringData"].GetValue(value);
				System.Reflection.ConstructorInfo target = type.GetConstructor(new Type[]{typeof(int), typeof(string[])});
				if (target != null) 
				{
					// The true flag marks the descriptor complete, so no property assignments
					// follow the constructor call.
					return new InstanceDescriptor(target, new object[] {height, strData}, true);
				} 
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
