using System;
using System.Drawing;
using System.Globalization;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;

namespace CustomControl.Design
{



    /// <summary>
    /// Type converter for StringFormat values.
    /// </summary>
    public class  StringFormatConverter : ExpandableObjectConverter
    {

        private String ToString(Object value)
        {
            //value -> cast obj and to become StringFormat obj 
            StringFormat format = (StringFormat)value;

            // Delegates to a fresh converter's ConvertToString, which calls this class's ConvertTo
            // again for a string target.
            StringFormatConverter formatConvertToString = new StringFormatConverter();
            return String.Format("{0}", formatConvertToString.ConvertToString(format));

        }

        private StringFormat FromString(Object value)
        {

            String formatString = (String)value;

            try
            {

                // Casting the string to StringFormat always throws, so the catch turns every call
                // into ArgumentException.
                StringFormat format = (StringFormat)value;

                StringFormatConverter formatConvert = new StringFormatConverter();
                format = (StringFormat)formatConvert.ConvertFromString(formatString);
                return format;

            }

            catch
            {
                throw new ArgumentException("Could not convert the value");
            }

        }

        /// <summary>
        /// Strings and InstanceDescriptors are accepted; other source types go to the base
        /// converter.
        /// </summary>
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            if (sourceType == typeof(String))
                return true;
            if (sourceType == typeof(InstanceDescriptor))
                return true;

            return base.CanConvertFrom(context, sourceType);
        }


        public override Object ConvertFrom(ITypeDescriptorContext context,
               CultureInfo culture, Object value)
        {

            // Only strings are handled here; an InstanceDescriptor falls through to the base
            // converter.
            if (value is String)
                return FromString(value);
            return base.ConvertFrom(context, culture, value);
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {

            if (destinationType == typeof(String))
                return true;
            if (destinationType == typeof(InstanceDescriptor))
                return true;

            return base.CanConvertTo(context, destinationType);

        }

        public override Object ConvertTo(ITypeDescriptorContext context,
               CultureInfo culture, Object value, Type destinationType)
        {

            // Only string output is handled here; InstanceDescriptor output is left to the base
            // converter.
            if (destinationType == typeof(String))
                return ToString(value);
            return base.ConvertTo(context, culture, value, destinationType);
        }

    }


}
