using System;
using System.ComponentModel;
using System.Globalization;

namespace Brimeto.Types
{
    /// <summary>
    /// Conversion string <--> Brimeto type.
    /// </summary>
    internal class BrimetoConverter : MyTypeConverter
    {
        /// <summary>
        /// Types are matched by exact equality, so derived types are not included.
        /// </summary>
        private readonly Type[] supportedTypes = new Type[]
        {
            typeof(TBool),
            typeof(TU8),
            typeof(TS8),
            typeof(TU16),
            typeof(TS16),
            typeof(TU32),
            typeof(TS32),
            typeof(TU64),
            typeof(TS64),
			typeof(TD32),
			typeof(TD64),
            typeof(TStringA),
            typeof(TStringW),
            typeof(TBlob)
        };


        private bool IsSupported(Type sourceType)
        {
            for (int i = 0; i < supportedTypes.Length; i++)
            {
                if (supportedTypes[i] == sourceType)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Determines whether the converter can convert object from a given type into string ot brimeto's type. 
        /// </summary>
        /// <param name="context"> Ignored </param>
        /// <param name="sourceType"> The type of the source object to check. </param>
        /// <returns> true if the converter can perform the conversion </returns> 
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            if (IsSupported(sourceType)) return true;
            if (sourceType == typeof(string)) return true;
            return base.CanConvertFrom(context, sourceType);
        }

        /// <summary>
        /// Determines whether this converter can convert an object of the given type to the 
        /// type of this converter. 
        /// </summary>
        /// <param name="context"> Ignored. </param>
        /// <param name="destinationType"> The type to check. </param>
        /// <returns> true if the converter can convert to the specified type. </returns>
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            if (IsSupported(destinationType)) return true;
            if (destinationType == typeof(string)) return true;
            return base.CanConvertTo(context, destinationType);
        }

        /// <summary>
        /// Converts an object of the Brimeto's type or string into a new entity, which represents input object. 
        /// </summary>
        /// <param name="context"> Ignored. </param>
        /// <param name="culture"> Ignored. </param> 
        /// <param name="value"> The object to be converted. </param> 
        /// <returns> An Object that represents the converted value. </returns>
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string && null != context && null != context.PropertyDescriptor)
                return ConvertFromString(context.PropertyDescriptor.PropertyType, culture, value);

            return base.ConvertFrom(context, culture, value);
        }

        /// <summary>
        /// Converts the specified Brimeto type value to the specified type. 
        /// </summary>
        /// <param name="context"> Ignored. </param> 
        /// <param name="culture"> Ignored. </param>
        /// <param name="value"> The Brimeto tyoe that must be converted. </param>
        /// <param name="destinationType"> The type to convert the value parameter to. </param>
        /// <returns> An object that represents the converted value. </returns>
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string))
            {
                if (null == value)
                    return string.Empty;

                // The value's own ToString decides the text shown.
                return value.ToString();
            }
            // The value's text form is parsed into the destination type.
            if (IsSupported(destinationType)) return ConvertFromString(destinationType, culture, null == value ? null : value.ToString());

            return base.ConvertTo(context, culture, value, destinationType);
        }

        private object ConvertFromString(Type toType, CultureInfo culture, object value)
        {
            // The target type needs a public parameterless constructor.
            object o = Activator.CreateInstance(toType);
            ICalrivoTypeParseString i = o as ICalrivoTypeParseString;
            if (null != i)
            {
                // ParseString fills the new instance from the text.
                i.ParseString((string)value);
                return o;
            }
            // Null is returned when the type does not implement ICalrivoTypeParseString.
            return null;
        }
    }
}
