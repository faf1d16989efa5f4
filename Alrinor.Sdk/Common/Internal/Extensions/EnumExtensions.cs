namespace Alrinor.Sdk.Common.Internal.Extensions
{
    using System;
    using System.ComponentModel;
    using System.Linq;

    internal static class EnumExtensions
    {
        /// <summary>
        /// The attribute of type <typeparamref name="T"/> on the enum member, or null.
        /// </summary>
        internal static T GetAttributeOfType<T>(this Enum value) where T : Attribute
        {
            var member = value.GetType().GetMember(value.ToString()).FirstOrDefault();
            return member?.GetCustomAttributes(typeof(T), false).OfType<T>().FirstOrDefault();
        }

        /// <summary>
        /// The member's <see cref="DescriptionAttribute"/> text, or its name when it has none.
        /// </summary>
        internal static string Description(this Enum value)
        {
            return value.GetAttributeOfType<DescriptionAttribute>()?.Description ?? value.ToString();
        }
    }
}
