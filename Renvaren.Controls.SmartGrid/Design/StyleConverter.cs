/*
 * Makes a grid property expandable in the property grid and serializable as a
 * parameterless-constructor call. For a Column value it lists the value's own properties, filtered
 * by the given attributes; other values get the standard expandable behaviour. For code
 * generation, a non-null value whose type has a public parameterless constructor becomes an
 * InstanceDescriptor for that constructor. The descriptor is marked incomplete, so the serializer
 * also writes the properties one by one.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Reflection;

namespace Renvaren.Controls.SmartGrid.Design
{
  /// <summary>
  /// Style property converter which expands the object into it's components.
  /// </summary>
  internal class StyleConverter : ExpandableObjectConverter
  {
    private static bool IsColumnType(object value)
    {
      return value.GetType().FullName == "Renvaren.Controls.SmartGrid.Column";
    }

    public override bool GetPropertiesSupported(ITypeDescriptorContext context)
    {
      // Always true, so every value shows an expand box.
      return true;
    }

    public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
    {
      if (IsColumnType(value))
      {
        return TypeDescriptor.GetProperties(value, attributes);
      }
      return base.GetProperties(context, value, attributes);
    }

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
      if (destinationType == typeof(InstanceDescriptor) && value != null)
      {
        // GetConstructor with an empty type array finds only a public parameterless instance
        // constructor; otherwise the base conversion is used.
        ConstructorInfo rectangleConstructor = value.GetType().GetConstructor(new Type[] { });
        if (rectangleConstructor != null)
          return new InstanceDescriptor(rectangleConstructor, new object[] { }, false);
      }

      return base.ConvertTo(context, culture, value, destinationType);
    }
  }
}
