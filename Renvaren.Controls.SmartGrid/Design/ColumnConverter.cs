/*
 * A design-time converter that lets a property grid expand a column into its properties and lets
 * the designer serialize a column as a constructor call or a string.
 */
using System;
using System.Reflection;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Windows.Forms;
using Renvaren.Controls.SmartGrid;
using Renvaren.Controls.SmartGrid.Design;
using System.Globalization;


namespace Renvaren.Controls.SmartGrid.Design
{
	public class ColumnConverter : ExpandableObjectConverter
	{
		/// <summary>
		/// Matches the exact full type name, so subclasses of Column fall through to the base
		/// converter's properties.
		/// </summary>
		private static bool IsColumnType(object value)
		{
			return value.GetType().FullName == "Renvaren.Controls.SmartGrid.Column";
		}
		public override bool GetPropertiesSupported(ITypeDescriptorContext context)
		{
			return true;
		}
		public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
		{
			// For a plain Column, the properties come straight from TypeDescriptor, filtered by
			// the requested attributes.
			if (IsColumnType(value))
			{
				PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(value, attributes);
				return pdc;
			}
			return base.GetProperties(context, value, attributes);
		}
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor))
			{
				return true;
			}
			if (destinationType == typeof(string))
			{
				return true;
			}
			return base.CanConvertTo(context, destinationType);
		}
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			// Serializes the value as a call to its parameterless constructor with no arguments; a
			// type without one falls through to the string or base conversion.
			if (destinationType == typeof(InstanceDescriptor) && value != null)
			{
				ConstructorInfo ctor = value.GetType().GetConstructor(new Type[0]);
				if (ctor != null)
				{
					return new InstanceDescriptor(ctor, new object[0], false);
				}
			}
			if (destinationType == typeof(string))
			{
				// The string form is whatever the value's ToString returns.
				return value.ToString();
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
