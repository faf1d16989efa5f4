/*
 * Lets designers and property grids edit a StringFormat as text and generate code for it. ToString
 * writes the four enum values separated by semicolons, e.g. "Center; Near; Character; NoWrap", and
 * FromString reads that form back. For code generation, ConvertTo builds an InstanceDescriptor for
 * the StringFormat(StringFormatFlags) constructor.
 */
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

        /// <summary>
        /// The value must be a StringFormat; when several flags are set they print as
        /// comma-separated names, which Enum.Parse reads back as one combined value.
        /// </summary>
        private String ToString(Object value)
        {
            //value -> cast obj and to become StringFormat obj 
            StringFormat format = (StringFormat)value;

            // Writes the alignment, line alignment, trimming and flags separated by semicolons.
            return String.Format("{0}; {1}; {2}; {3}", format.Alignment, format.LineAlignment, format.Trimming, format.FormatFlags);

        }

        private StringFormat FromString(Object value)
        {

            String formatString = (String)value;

            try
            {

                // Reads the semicolon separated values written by ToString; a bad value ends in
                // ArgumentException.
                String[] parts = formatString.Split(';');
                StringFormat format = new StringFormat();
                format.Alignment = (StringAlignment)Enum.Parse(typeof(StringAlignment), parts[0].Trim());
                format.LineAlignment = (StringAlignment)Enum.Parse(typeof(StringAlignment), parts[1].Trim());
                format.Trimming = (StringTrimming)Enum.Parse(typeof(StringTrimming), parts[2].Trim());
                format.FormatFlags = (StringFormatFlags)Enum.Parse(typeof(StringFormatFlags), parts[3].Trim());
                return format;

            }

            catch
            {
                // The original exception is not kept, so callers see only this message.
                throw new ArgumentException("Could not convert the value");
            }

        }

        /// <summary>
        /// InstanceDescriptor input is accepted here, but ConvertFrom parses only strings itself
        /// and leaves InstanceDescriptor and other input to the base converter.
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

            // String and InstanceDescriptor output are handled here; other targets go to the base
            // converter.
            if (destinationType == typeof(String))
                return ToString(value);
            // Only FormatFlags is passed to the constructor, so in generated code alignment, line
            // alignment and trimming keep the StringFormat defaults.
            if (destinationType == typeof(InstanceDescriptor) && value is StringFormat)
                return new InstanceDescriptor(typeof(StringFormat).GetConstructor(new Type[] { typeof(StringFormatFlags) }), new Object[] { ((StringFormat)value).FormatFlags }, false);
            return base.ConvertTo(context, culture, value, destinationType);
        }

    }


}
