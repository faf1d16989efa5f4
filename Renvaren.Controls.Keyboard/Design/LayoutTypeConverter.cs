/*
 * Type converter for objects that ReflectionHelper.IsType accepts with "Layout". It makes them
 * expandable in the property grid and shows them as their ToString text. For code generation it
 * describes them as a call to their parameterless constructor. Values it does not accept go to the
 * base TypeConverter.
 */
using System;
using System.ComponentModel;
using System.Reflection;
using Renvaren.Controls.Keyboard;
using System.Windows.Forms;
using System.ComponentModel.Design.Serialization;

namespace Renvaren.Controls.Keyboard.Design
{
    class LayoutTypeConverter : TypeConverter
    {
        public override bool GetPropertiesSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context,
                                                                   object value,
                                                                   Attribute[] attributes)
        {
            // Returns the object's own property descriptors filtered by the given attributes,
            // which lets the grid list its sub-properties.
            if (ReflectionHelper.IsType(value, "Layout"))
            {
                PropertyDescriptorCollection properties =
                   TypeDescriptor.GetProperties(value, attributes);
                return properties;
            }
            return base.GetProperties(context, value, attributes);
        }


        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor))
                return true;
            if (destinationType == typeof(string))
                return true;
            return base.CanConvertTo(context, destinationType);
        }

        public override object ConvertTo(ITypeDescriptorContext context,
                System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(InstanceDescriptor) && ReflectionHelper.IsType(value, "Layout"))
            {
                 // The descriptor carries no arguments, so generated code recreates only a default
                 // instance; a type without a parameterless constructor ends up at the base
                 // converter.
                 ConstructorInfo info = value.GetType().GetConstructor(new Type[0]);
                 if (info != null)
                     return new InstanceDescriptor(info, new object[0], false);


            }
            if (destinationType == typeof(string) && ReflectionHelper.IsType(value, "Layout"))
            {
                return value.ToString();
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }

    }
}
