/*
 * Converts TBool values for designer and property-grid use on top of the standard
 * BooleanConverter. Incoming conversions accept bool and string. Outgoing conversions go to TBool
 * or string, and ConvertTo can also turn a TBool into a bool or a bool into a TBool.
 */
using System;
using System.ComponentModel;
using System.Globalization;

namespace Brimeto.Types
{
    public class TBoolConverter : BooleanConverter
    {
        /// <summary>
        /// Only bool and string are reported as sources, and every other type returns false without
        /// asking the base class.
        /// </summary>
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            if (sourceType == typeof(bool))
            {
                return true;
            }
            if (sourceType == typeof(string))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// bool is not reported as a target here, although ConvertTo still produces one from a
        /// TBool.
        /// </summary>
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            if (destinationType == typeof(TBool))
            {
                return true;
            }
            if (destinationType == typeof(string))
            {
                return true;
            }
            return false;
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            TBool boolValue = value as TBool;
            if ((object)boolValue != null)
            {
                if (destinationType == typeof(string))
                {
                    // This is TBool's own == operator, and a value that compares equal to a null
                    // TBool shows as an empty string instead of going through ToString.
                    if (boolValue == (TBool)null)
                    {
                        return string.Empty;
                    }
                    return boolValue.ToString();
                }
                if (destinationType == typeof(bool))
                {
                    return (bool)boolValue;
                }
                if (destinationType == typeof(TBool))
                {
                    return boolValue;
                }
            }
            // A plain bool becomes a TBool through its explicit cast, and every other target, such
            // as string, is handed to BooleanConverter.
            if (value is bool)
            {
                if (destinationType == typeof(TBool))
                {
                    return (TBool)(bool)value;
                }
                return base.ConvertTo(context, culture, value, destinationType);
            }
            // Any other input returns null instead of throwing, and so does a TBool asked for an
            // unsupported type.
            return null;
        }
    }
}
